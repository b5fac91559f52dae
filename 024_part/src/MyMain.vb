' Main prints a console banner, creates the cUserDefault object, then calls USERMAIN to write one
' line to a file and show a message box, and finally ends the process. USERMAIN runs only after
' that object exists.
Option Strict Off
Option Explicit On

Imports UserDefault

Module MyMain

    Private MYUSER As cUserDefault

    Private Sub USERMAIN()
        Dim NewStr As String
        NewStr = "Meine Datei !!!"
        ' File number 1 is fixed; Output mode creates or truncates the file in the current working
        ' folder.
        FileOpen(1, "DateiName.txt", OpenMode.Output, OpenAccess.Write)

        ' WriteLine puts the string in double quotes in the file.
        WriteLine(1, NewStr)

        ' Closing before the message box flushes the text to disk while the box is showing.
        FileClose(1)
        MsgBox("Es wurde was geschrieben !!!", MsgBoxStyle.OkOnly, "Ausgabe-Box")
    End Sub


    Public Sub Main()


        System.Console.WriteLine(" ")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" * MK-DOS (C) BY DraveNex MARTIN 2006 *")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" ")

        System.Console.WriteLine(" MK-DOS > Programm is running ...")
        System.Console.WriteLine(" ")

        'Initialize the Libraies for the programm

        System.Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")


        MYUSER = New cUserDefault

        'init finished

        ' Main in Main
        System.Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()

        'at this point the program is shut down
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        System.Console.WriteLine(" ")
        End

    End Sub
End Module
