' Runs a console-started demo: Main prints a banner, creates the module-wide cUserDefault, then
' hands control to USERMAIN. USERMAIN shows the viewport, activates animation at the picture box
' size, loads and plays a MIDI file from the API path, and redraws one text line per frame until
' CheckViewPort returns True. Teardown runs in reverse: music stopped then deleted, animation
' deactivated, viewport removed.
Imports UserDefault

Module MyMain


     ''' <summary>
     ''' Assigned only in Main, so USERMAIN must not run before that assignment or every member
     ''' access on it fails.
     ''' </summary>
     Dim MYUSER As cUserDefault

      Private Sub USERMAIN()

       'Sichtbarmachen 
       MYUSER.ShowViewPort()

       'Init User Interface
       MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)

       'Load Midi
       MYUSER.MYFASTVGASOUND.LeseMID(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "MID\Musik.mid")

       'Play Musik
       MYUSER.MYFASTVGASOUND.SpieleMID()

       'Hauptschleife
        Do While True

        'Synchronize Time
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()

        'Ausgabe Text
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Play Midi", True, False)

        'Update the Buffer
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, 40)

        'Check Exit Kond
          If MYUSER.CheckViewPort() = True Then Exit Do

       Loop

       'Stoppe MID
       MYUSER.MYFASTVGASOUND.StoppeMID()
       ' Stopping before deleting keeps the release order the reverse of load then play.
       MYUSER.MYFASTVGASOUND.LoescheMID()

        'De-Init User Interface
       MYUSER.MYFASTVGAANIMATION.DeAktiviere()

       'Unsichtbar machen 
       MYUSER.DeleteViewPort()
        
      End Sub
    
    Sub Main()

        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY EXAMPLE AUTHOR 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Programm is running ...")

        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New cUserDefault()

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        USERMAIN()

        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Programm is terminated ... ")

        Console.WriteLine(" ")

        End

    End Sub

End Module
