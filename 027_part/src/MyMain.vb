' Runs a console-started drawing demo: Main prints a banner, creates the shared cUserDefault, then
' calls USERMAIN. USERMAIN shows the viewport, activates the animation at the picture box's size
' and loads one bitmap. It then redraws a caption and the picture each frame until CheckViewPort
' returns True, and tears everything down in reverse order.
Imports UserDefault

Module MyMain

    ''' <summary>
    ''' Stays Nothing until Main assigns it, so USERMAIN must not run earlier.
    ''' </summary>
    Private MYUSER As cUserDefault

    Private Sub USERMAIN()
        '------------------------------------------------------------------------------
        ' Insert User Code hier
        '------------------------------------------------------------------------------
        '--------------------------
        ' Just init Program
        '--------------------------
        MYUSER.ShowViewPort()
        ' Sized from the picture box's width and height as read here, after ShowViewPort.
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox().Width, MYUSER.GetPictureBox().Height)
        ' APIPath's result is joined directly to the relative path, with no separator added.
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadPic(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "BMP\Foto.bmp")
        '---------------------------
        ' run the animation
        '---------------------------
        Do
            ' Each frame runs between StartSynchronisation and EndeSynchronisation, and the loop
            ' body runs at least once before CheckViewPort is tested.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
            '---------------------------------------------
            ' Show the Text
            '---------------------------------------------
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Show Pic", True, False)
            '---------------------------
            ' Kopiere den Bildaufbau
            '---------------------------
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.KopierePic(False)
            ' Ends the frame, passing the picture box's graphics and 40.
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG(), 40)
        Loop Until MYUSER.CheckViewPort()
        '---------------------------
        ' Removed BM
        '---------------------------
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreePic()
        '--------------------------------------------------
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()
        ' Teardown reverses setup: free the picture, deactivate, then delete the viewport.
        MYUSER.DeleteViewPort()
        '------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' STAThread puts the thread in the single-threaded apartment that Windows Forms needs.
    ''' </summary>
    <STAThread()> Public Sub Main()
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY ANNA MUSTERMAN 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        MYUSER = New cUserDefault
        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()
        Console.WriteLine(" ")
        ' The End statement after this message stops the process right away.
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")
        End
    End Sub

End Module
