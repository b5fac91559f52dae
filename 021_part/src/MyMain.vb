' Main prints a console banner, creates the shared MYUSER object and hands control to USERMAIN,
' which runs the whole drawing session. USERMAIN opens the viewport, activates the animation sized
' to the picture box, and loads a sprite with its shadow image. It then draws frames until
' CheckViewPort returns true, and tears down in reverse order of setup.
Imports System.Console
Imports UserDefault

''' <summary>
''' Startmodule von Kernel
''' </summary>
Module MyMain

    ''' <summary>
    ''' Shared by both methods, and Nothing until Main assigns it, so USERMAIN must only run after
    ''' that assignment.
    ''' </summary>
    Private MYUSER As cUserDefault


    ''' <summary>
    ''' Anwendungsspezifischer Programmcode
    ''' </summary>
    Private Sub USERMAIN()

        MYUSER.ShowViewPort()
        ' The picture box size is read here, so ShowViewPort must come first.
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)

        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadSprite(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "SPR\Sprite.bmp", MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "SPR\SpriteShadow.bmp")
        MYUSER.MYFASTVGAANIMATION.SetzeAnimation(1, 2, 5, True, 0)
        MYUSER.MYFASTVGAANIMATION.SetzeObjekt(100, 100, 0, 0, 0, 32, 32, 0)
        ' The close check runs after each frame, so at least one frame is always drawn.
        Do
            ' Text and sprite drawing must stay between StartSynchronisation and
            ' EndeSynchronisation.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Show Animation", True, False)
            MYUSER.MYFASTVGAANIMATION.Animation(0, False, False)
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, 40)
        Loop Until MYUSER.CheckViewPort
        ' The sprite is freed before the animation is deactivated and the viewport deleted.
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeSprite()

        MYUSER.MYFASTVGAANIMATION.DeAktiviere()
        MYUSER.DeleteViewPort()
    End Sub

    ''' <summary>
    ''' Programmeinstiegspunkt
    ''' </summary>
    Public Sub Main()
        WriteLine(" ")
        WriteLine(" *************************************")
        WriteLine(" * MK-DOS (C) BY JOHN EXAMPLE 2006 *")
        WriteLine(" *************************************")
        WriteLine(" ")
        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is running ...")
        WriteLine(" ")
        WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New cUserDefault

        WriteLine(" MK-DOS > Prozess the Programm ...")

        ' Einsprungspunkt
        USERMAIN()


        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is terminated ... ")
        WriteLine(" ")

        End
    End Sub
End Module
