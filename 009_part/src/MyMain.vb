' Main prints a console banner, creates the shared cUserDefault object held in MYUSER and then
' runs USERMAIN. USERMAIN shows the viewport, activates the engine at the picture box size, loads
' the sprites and sets up objects 1 and 2. It then draws one frame per loop pass until
' CheckViewPort returns True, and releases everything in reverse order.
Imports UserDefault

Module MyMain

    ''' <summary>
    ''' Stays Nothing until Main assigns it, so USERMAIN must only run after that assignment.
    ''' </summary>
    Dim MYUSER As cUserDefault
    Private Sub USERMAIN()

        Const prg_name As String = "Sprite Colliion"

        ' A separate variable so the caption can be replaced after a collision while the loop
        ' keeps drawing it every frame.
        Dim text As String = prg_name

        'Viewport anzeigen
        MYUSER.ShowViewPort()

        '2D Engine Aktivieren
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)

        'Spritedatein laden
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadSprite( _
                        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath + "SPR\Sprite.bmp", _
                        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath + "SPR\SpriteShadow.bmp")


        'Animation setzen
        MYUSER.MYFASTVGAANIMATION.SetzeAnimation(1, 2, 5, True, 1)
        ' Same arguments as the previous call except the last, which selects object 2 in every
        ' engine call here.
        MYUSER.MYFASTVGAANIMATION.SetzeAnimation(1, 2, 5, True, 2)

        'Spieler setzen
        MYUSER.MYFASTVGAANIMATION.SetzeObjekt(50, 100, 2, 0, 6, 32, 32, 1)
        MYUSER.MYFASTVGAANIMATION.SetzeObjekt(280, 100, 2, 0, 4, 32, 32, 2)
        ' Only object 2 is marked as existing here, and the collision check below runs only while
        ' LeseExist(2) is True.
        MYUSER.MYFASTVGAANIMATION.SetzeExist(True, 2)

        ' Do...Loop While runs the body once before CheckViewPort is first tested.
        Do

            'Synchronisation anfang
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()

            'Prgname
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, text, True)

            '*****************************************
            MYUSER.MYFASTVGAANIMATION.MoveObjekt(2)

            If (MYUSER.MYFASTVGAANIMATION.LeseExist(2)) Then

                ' This branch sets the existence flag of object 2 to False and its direction to 0,
                ' so while LeseExist(2) stays False the beep and caption change are not repeated.
                If (MYUSER.MYFASTVGAANIMATION.LeseObjektCollision(1, 2)) Then
                    MYUSER.MYFASTVGAANIMATION.SetzeExist(False, 2)
                    MYUSER.MYFASTVGAANIMATION.SetzeRichtung(0, 2)
                    text = "Colliion Checked"
                    Beep()

                End If
            End If
            '*****************************************

            MYUSER.MYFASTVGAANIMATION.Animation(1)
            ' Animation is called for both objects every frame, whatever their existence flag.
            MYUSER.MYFASTVGAANIMATION.Animation(2)

            'Synchronisation ende
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, MYUSER.GetSleepTimer)


        Loop While (MYUSER.CheckViewPort = False)


        'Sprite entladen
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeSprite()

        'Enige Engine deaktivieren
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()

        'Viewport ausblenden
        MYUSER.DeleteViewPort()

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the main thread.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()

        System.Console.WriteLine(" ")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" * MK-DOS (C) BY EXAMPLE AUTHOR 2006 *")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Programm is running ...")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New cUserDefault

        System.Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        '*******************************************
        ' Hier Programmablauf einführen
        '*******************************************
        USERMAIN()
        '********************************************
        System.Console.WriteLine(" ")
        ' The End statement that follows stops the whole process right after this message.
        System.Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        System.Console.WriteLine(" ")

        End

    End Sub

End Module
