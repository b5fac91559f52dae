'*****************************************************************
' MODULE OF MAPCOLLISION
'*****************************************************************
Module MyMain

    ''' <summary>
    ''' Shared by both procedures: Main creates it before calling USERMAIN, and every drawing,
    ''' loading and window call in USERMAIN goes through it, so USERMAIN must not run before that
    ''' assignment.
    ''' </summary>
    Private MYUSER As UserDefault.cUserDefault

    Private Sub USERMAIN()

        Dim MYPOSX, MYPOSY As Integer
        Dim MYPOS As Integer
        Dim MYS As String

        ' Drawn every frame by TextAusgabe until the collision branch replaces it.
        MYS = "Map Colliion"

        MYUSER.ShowViewPort()

        ' Sized from the picture box before anything is loaded, so the graphics and map loads
        ' below rely on this running first.
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox().Width, MYUSER.GetPictureBox().Height)
        'Laden der Grafik
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadSprite(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "SPR\Sprite.bmp", MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "SPR\SpriteShadow.bmp")
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadIcon(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "ICO\Icon.bmp")
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadMap(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "MAP\Test.map", MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "AMA\Test.ama")

        'Erstellen der Map
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.MakeMap()

        ' Object 1 is the only object the loop checks, moves, animates and follows with the
        ' camera.
        MYUSER.MYFASTVGAANIMATION.SetzeObjekt(16, 50, 2, 1, 3, 32, 32, 1)

        MYUSER.MYFASTVGAANIMATION.SetzeAnimation(1, 2, 5, True, 1)

        ' The loop's collision test runs only while this flag is True.
        MYUSER.MYFASTVGAANIMATION.SetzeExist(True, 1)


        'Hauptschleife des Programmes
        Do
            'Synchronisierung vom Programm
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
            ' Runs at the start of each frame, before the collision test and the camera work.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.KopiereMap(True)

            'Kollisionsabfrage von Spieler zu Map
            MYPOS = MYUSER.MYFASTVGAANIMATION.MYFASTVGA.GetMapOffset(MYUSER.MYFASTVGAANIMATION.LeseObjektX(1) + 16, MYUSER.MYFASTVGAANIMATION.LeseObjektY(1) + 16)

            ' After the first hit, SetzeExist(False) makes this test fail on every later frame, so
            ' the message change and the beep happen once.
            If MYUSER.MYFASTVGAANIMATION.LeseExist(1) Then
                ' The tile under the object's position plus 16 on both axes is looked up; the
                ' value 2 marks the stop tile.
                If (MYUSER.MYFASTVGAANIMATION.MYFASTVGA.GetMap(MYPOS) = 2) Then
                    'Setzen der Richtung des punktes
                    MYUSER.MYFASTVGAANIMATION.SetzeRichtung(0, 1)

                    MYUSER.MYFASTVGAANIMATION.SetzeExist(False, 1)
                    MYS = "Colliion Checked"
                    Beep()
                End If
            End If

            'Objektbewegung abfragen
            MYUSER.MYFASTVGAANIMATION.MoveObjekt(1)
            'Animation des Punktes
            MYUSER.MYFASTVGAANIMATION.Animation(1, True, True)

            'Kamerasystem
            MYPOSX = MYUSER.MYFASTVGAANIMATION.LeseObjektX(1) - (320 \ 2) + 16
            ' The camera centres on the object. For example, with an object X of 16, 16 - 160 + 16
            ' = -128, which is then clamped to 0.
            MYPOSY = MYUSER.MYFASTVGAANIMATION.LeseObjektY(1) - (200 \ 2) + 16

            ' X is kept within 0 to 319 and Y within 0 to 191, so the view never starts outside
            ' these ranges.
            If MYPOSX <= 0 Then
                MYPOSX = 0
            End If

            If MYPOSX >= 320 - 1 Then
                MYPOSX = 320 - 1
            End If

            If MYPOSY <= 0 Then
                MYPOSY = 0
            End If

            If MYPOSY > 200 - 9 Then
                MYPOSY = 200 - 9
            End If

            'ZUfuegen der Map
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.SchaueZBuffer(MYPOSX, MYPOSY)
            ' Text is drawn after the map view, so it stays visible each frame.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, MYS, True, True)

            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG(), 40)
            '---------------------------Ende
        Loop Until MYUSER.CheckViewPort() = True


        'Lean Memory
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeSprite()
        ' Sprites, map and icons are freed before DeAktiviere and DeleteViewPort tear down the
        ' objects they were loaded into.
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeMap()
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeIcon()

        MYUSER.MYFASTVGAANIMATION.DeAktiviere()

        MYUSER.DeleteViewPort()
    End Sub

    '-------------------Programmstart wird an dieser Stelle eingeleitet
    <STAThread>
    Public Sub Main()

        ' Console banner and status lines frame the run; the graphics loop itself writes nothing
        ' here.
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY EXAMPLE AUTHOR 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")


        'Starte Hauptbibliothekensystem
        MYUSER = New UserDefault.cUserDefault

        'Funktion beginnt hier
        Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        'Funktion laeuft an
        USERMAIN()
        'Beenden des Programms

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        End
    End Sub
End Module
'-------------------------------------------------Hier Endet das Modul
