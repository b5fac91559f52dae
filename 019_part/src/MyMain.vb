' Main prints a banner and status lines, creates the cUserDefault object, runs USERMAIN, then
' prints a closing message and ends the process.
Imports UserDefault
Imports System

Module MyMain

    Private MYUSER As cUserDefault

    Private Sub USERMAIN()
        Dim X As Integer
        ' Each of the twenty passes uses Write, not WriteLine, so the hash runs and their trailing
        ' spaces join into one stream that the console wraps.
        For X = 1 To 20
            Console.Write("################################################################################ ")
        Next
    End Sub

    Sub Main()
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY PETER SANDBERG 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")

        ' Built before USERMAIN so its constructor has finished first.
        MYUSER = New cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        End
    End Sub

End Module
