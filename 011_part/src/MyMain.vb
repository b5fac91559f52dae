' Prints a fixed console sequence: banner and status lines, creation of the library object held in
' MYUSER, then USERMAIN's output, then the termination message.
Imports System.Windows.Forms

Module MyMain
    Private MYUSER As UserDefault.cUserDefault

    ''' <summary>
    ''' Runs only after MYUSER is assigned, so code placed here may use it.
    ''' </summary>
    Private Sub USERMAIN()
        Console.WriteLine(" ")
        Console.WriteLine(" Hallo, Compliler-Welt !!! ")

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
        ' Must come before USERMAIN, which runs next.
        MYUSER = New UserDefault.cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()

        Console.WriteLine(" ")
        ' The End statement that follows stops the program at once.
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")
        End

    End Sub

End Module
