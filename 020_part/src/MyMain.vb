' Prints a console banner, creates the shared MYUSER object, then runs USERMAIN, which shows a
' viewport, draws a caption and a loaded icon each frame until CheckViewPort returns True, and
' then releases everything in the reverse order of setup.
Imports Microsoft.VisualBasic.Compatibility

Module MyMain
    ''' <summary>
    ''' Stays Nothing until Main assigns it, so USERMAIN must not run before that.
    ''' </summary>
    Dim MYUSER As UserDefault.cUserDefault

    Private Sub USERMAIN()



        MYUSER.ShowViewPort()
        ' Runs after ShowViewPort, sizing Aktiviere to the picture box's width and height.
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadIcon(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "ICO\Icon.bmp")

        Do
            ' Each frame's drawing sits between StartSynchronisation and EndeSynchronisation,
            ' which receives the picture's graphics.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Show Icon", True)
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.KopiereIcon(1, 50, 50)
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, 40)
        Loop Until MYUSER.CheckViewPort()
        ' Releases the icon before DeAktiviere and DeleteViewPort.
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeIcon()
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()
        MYUSER.DeleteViewPort()


    End Sub

    Sub Main()
            Console.WriteLine(" ")
            Console.WriteLine(" *************************************")
            Console.WriteLine(" * MK-DOS (C) BY EXAMPLE PERSON 2006 *")
            Console.WriteLine(" *************************************")

        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
            Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
            MYUSER = New UserDefault.cUserDefault
            Console.WriteLine(" MK-DOS > Prozess the Programm ...")
            USERMAIN()
            Console.WriteLine(" ")
            Console.WriteLine(" MK-DOS > Programm is terminated ... ")
            Console.WriteLine(" ")
            End
    End Sub

End Module
