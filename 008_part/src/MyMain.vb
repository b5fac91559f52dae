' Main prints console progress lines, creates the shared cUserDefault and runs USERMAIN, which
' opens the view port, loads a picture, sprite, shadow and looping sound, then redraws the sprite
' at the mouse position each frame until CheckViewPort returns true. Teardown then runs in reverse
' order of setup, ending with DeleteViewPort.
Imports UserDefault

Module MyMain

    Private MYUSER As cUserDefault
    Private MyXM As Integer
    Private MyYM As Integer

    Private Sub USERMAIN()

        'Initialisiere UserDefault
        MYUSER.ShowViewPort()

        '***Show Test***
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox().Width, MYUSER.GetPictureBox().Height)
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadPic(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "BMP\" & "Foto.bmp")
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadSprite(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "SPR\" & "Sprite.bmp", MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "SPR\" & "SpriteShadow.bmp")
        ' The start position is the buffer centre minus 16, half the 32-pixel sprite; a 320-wide
        ' buffer gives 144.
        MyXM = CInt(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.BackBufferBreite() / 2 - 16)
        MyYM = CInt(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.BackBufferHöhe() / 2 - 16)
        MYUSER.MYFASTVGAANIMATION.SetzeAnimation(1, 2, 5, True, 0)
        MYUSER.MYFASTVGAANIMATION.SetzeObjekt(MyXM, MyYM, 0, 0, 0, 32, 32, 0)
        MYUSER.MYFASTVGASOUND.SpieleWave(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "WAV\" & "Sound.wav", True)
        Do
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
            MyXM = MYUSER.GetMausX()
            MyYM = MYUSER.GetMausY()
            ' The mouse is clamped to 16..304 and 16..184, and 16 is subtracted, so the sprite's
            ' top-left stays within 0..288 and 0..168 and the 32x32 sprite ends at most at 320 and
            ' 200.
            If MyXM <= 16 Then MyXM = 16
            If MyXM >= 304 Then MyXM = 304
            If MyYM <= 16 Then MyYM = 16
            If MyYM >= 184 Then MyYM = 184
            MYUSER.MYFASTVGAANIMATION.SetzeObjektXY(MyXM - 16, MyYM - 16, 0)
            ' The picture, the text and then the animation are drawn within each frame, before
            ' EndeSynchronisation closes it.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.KopierePic(False)
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Show Demo", True, True)
            MYUSER.MYFASTVGAANIMATION.Animation(0, False, True)
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG(), 40)
        Loop Until MYUSER.CheckViewPort()
        ' The sound is stopped before the sprite, picture and animation are freed.
        MYUSER.MYFASTVGASOUND.StoppeWave()
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeSprite()
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreePic()
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()

        'End Of Init_Lib
        MYUSER.DeleteViewPort()

    End Sub

    'Wichtig, dass Main als STA-Thread gekennzeichnet ist.
    <STAThread()> Public Sub Main()

        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY MAX MUSTERMANN 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        ' MYUSER must be created before USERMAIN, since every call there goes through it.
        MYUSER = New cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        ' Streams schließen und Programm beenden.
        End

    End Sub

End Module
