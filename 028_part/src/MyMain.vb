' Main creates the shared cUserDefault object and then calls USERMAIN, which shows the viewport,
' activates MYFASTVGAANIMATION and loads the sprite with its shadow. Each frame is drawn between
' StartSynchronisation and EndeSynchronisation until CheckViewPort returns True, and teardown then
' runs in reverse order of setup.
Imports UserDefault

Module MyMain

  ''' <summary>
  ''' Stays Nothing until Main assigns it, so USERMAIN may only run after that assignment.
  ''' </summary>
  Private MYUSER As cUserDefault = Nothing

  Private Sub USERMAIN()

    Call MYUSER.ShowViewPort()

    ' The picture box's width and height are read after ShowViewPort and passed as the activation
    ' size.
    Call MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox().Width, MYUSER.GetPictureBox().Height)

    Call MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadSprite(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "SPR\Sprite.bmp", MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "SPR\SpriteShadow.bmp")

    ' Loop Until tests after the body, so at least one frame is always drawn.
    Do

      Call MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()

      Call MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Show Sprite", True, False)

      Call MYUSER.MYFASTVGAANIMATION.MYFASTVGA.KopiereSprite(1, 120, 10, False, False)

      Call MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG(), 40)

    Loop Until MYUSER.CheckViewPort()

    Call MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeSprite()

    Call MYUSER.MYFASTVGAANIMATION.DeAktiviere()

    Call MYUSER.DeleteViewPort()

  End Sub 'USERMAIN

  Public Sub Main()

    Console.WriteLine(" ")
    Console.WriteLine(" *************************************")
    Console.WriteLine(" * SOLRAREX (C) BY DraveNex ALNEVAN 2006 *")
    Console.WriteLine(" *************************************")
    Console.WriteLine(" ")
    Console.WriteLine(" ")
    Console.WriteLine(" SOLRAREX > Programm is running ...")
    Console.WriteLine(" ")
    Console.WriteLine(" SOLRAREX > Init Liberray for Programm ...")

    MYUSER = New cUserDefault()

    Console.WriteLine(" SOLRAREX > Prozess the Programm ...")

    Call USERMAIN()

    ' The bare End after these messages stops the process at once.
    Console.WriteLine(" ")
    Console.WriteLine(" SOLRAREX > Programm is terminated ... ")
    Console.WriteLine(" ")

    End

  End Sub 'Main

End Module
