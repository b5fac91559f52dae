' Main prints console status lines, creates the shared MYUSER instance and then runs USERMAIN,
' which shows the viewport and loops. Each pass reads mouse X, Y and button values between
' StartSynchronisation and EndeSynchronisation and writes them as text. The loop ends once
' CheckViewPort returns True, then DeAktiviere and DeleteViewPort run. MYUSER must be assigned
' before USERMAIN runs.
Imports System.Windows
Module MyMain
    Private MYUSER As UserDefault.cUserDefault
    Private Sub USERMAIN()
        Dim b As Byte, s As String, x As Integer, y As Integer
        MYUSER.ShowViewPort()
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)
Prozess:
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
        x = MYUSER.GetMausX
        y = MYUSER.GetMausY
        b = MYUSER.GetMausB
        ' Str puts a leading space before non-negative numbers and Trim removes it, so x=12, y=40,
        ' b=1 gives "X.12 Y.40 B.1".
        s = "X." & Trim(Str(x)) & " Y." & Trim(Str(y)) & " B." & Trim(Str(b))
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, s, True)
        MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG)

        ' Checked once per frame; until it returns True, control jumps back to Prozess.
        If MYUSER.CheckViewPort Then GoTo Ende
        GoTo Prozess
Ende:
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()
        MYUSER.DeleteViewPort()
    End Sub

    Sub Main()
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY MAX MUSTERMANN 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New UserDefault.cUserDefault()

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        Call USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")
        End
    End Sub

End Module
