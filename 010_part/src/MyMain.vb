' Prints a console start banner, creates a cUserDefault instance into a module field, then runs
' USERMAIN, which checks a fixed balance against a fixed payout and shows the result in a message
' box.
Imports UserDefault
Imports System.Windows.Forms
Module MyMain
    Private MYUSER As cUserDefault
    Private Sub USERMAIN()
        Dim MYAUSZAHLUNG, MYKONTO, MYRESTKONTO As Integer
        'Eine Auszahlung ist Möglich dann und nur dann wenn:

        MYKONTO = 100
        MYRESTKONTO = 100
        MYAUSZAHLUNG = 101
        ' A payout is allowed when the balance is at least the requested amount; with balance 100
        ' and request 101, 100 < 101 holds, so the refusal message shows.
        If MYKONTO < MYAUSZAHLUNG Then
            MsgBox("Auszahlung ist leider nicht möglich, da zuwenig Geld auf Konto")
        Else
            MsgBox("Auszahlung ist möglich")
            ' The remaining balance replaces the starting value 100 only when the payout is
            ' allowed.
            MYRESTKONTO = MYKONTO - MYAUSZAHLUNG
        End If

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
        MYUSER = New cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")
        End
    End Sub

End Module
