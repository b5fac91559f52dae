' Main prints start-up lines, stores a new cUserDefault in the module field, runs USERMAIN's
' warning loop, then prints a closing line and ends the process.
Imports UserDefault

Module MyMain

    Private MYUSER As cUserDefault

    Private Sub USERMAIN()
        Dim i As Integer = 5
        ' The check comes after the body, so i runs 5 to 1 and the box shows five times; a start
        ' at zero or below would never meet the exit test.
        Do
            MsgBox("Achtung, das Programm wird noch wiederholt !!!")
            i = i - 1
        Loop Until i = 0
    End Sub

    Public Sub Main()
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" * MK-DOS (C) BY KELLER DOMINIK 2006 *")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Programm is running ...")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        MYUSER = New cUserDefault
        System.Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        Call USERMAIN()
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        System.Console.WriteLine(" ")
        End
    End Sub

End Module
