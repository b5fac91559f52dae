' Prints a console banner, creates the shared cUserDefault instance, then shows the viewport,
' starts a wave and redraws a caption each frame until CheckViewPort returns True. After the loop
' it stops the sound, deactivates the animation and deletes the viewport.
#Region "Imports"
Imports UserDefault
Imports System
Imports System.Console
#End Region

#Region "Class"
Module MyMain

#Region "Props"

    ''' <summary>
    ''' Shared by Main and USERMAIN; Main must assign it before calling USERMAIN, otherwise every
    ''' member access there fails.
    ''' </summary>
    Private MYUSER As cUserDefault

#End Region

#Region "Methods"

#Region "USERMAIN"

    Private Sub USERMAIN()

        MYUSER.ShowViewPort()

        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)
        MYUSER.MYFASTVGASOUND.SpieleWave(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "WAV\Sound.wav", True)


        ' Do...Loop Until draws at least one frame before first checking whether the viewport was
        ' closed.
        Do

            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Play Wave", True, False)
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, 40)

        Loop Until MYUSER.CheckViewPort()

        ' Teardown runs in the reverse order of setup: sound first, then animation, then viewport.
        MYUSER.MYFASTVGASOUND.StoppeWave()
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()

        MYUSER.DeleteViewPort()

    End Sub

#End Region

#Region "MAIN"

    <STAThread()> _
    Sub Main()

        WriteLine(" ")
        WriteLine(" *************************************")
        WriteLine(" * MK-DOS (C) BY EXAMPLE AUTHOR 2006 *")
        WriteLine(" *************************************")
        WriteLine(" ")
        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is running ...")

        WriteLine(" ")

        WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New cUserDefault

        WriteLine(" MK-DOS > Prozess the Programm ...")

        USERMAIN()

        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is terminated ... ")
        WriteLine(" ")

        End

    End Sub

#End Region

#End Region

End Module
#End Region
