' Prints a banner and status lines, creates a cUserDefault instance held in a module-level field,
' runs a loop that writes one fixed line, then prints a closing line and ends the process with
' End.
Imports UserDefault
Imports System.Console

Module MyMain
    Dim MYUSER As UserDefault.cUserDefault

    Private Sub USERMAIN()
        ' Both bounds are inclusive, so the line is written exactly ten times.
        For i As Integer = 1 To 10
            WriteLine(" Hier zähle ich !!! ")
        Next i
    End Sub

    Sub Main()
        WriteLine(" ")
        WriteLine(" *************************************")
        WriteLine(" * MK-DOS (C) BY MUSTER HANS 2006 *")
        WriteLine(" *************************************")
        WriteLine(" ")
        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is running ...")
        WriteLine(" ")
        WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New UserDefault.cUserDefault()
        WriteLine(" MK-DOS > Prozess the Programm ...")

        USERMAIN()

        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is terminated ... ")
        WriteLine(" ")

        End

    End Sub

End Module
