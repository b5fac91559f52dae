''' <summary>
''' Main prints a console banner, creates the helper object, then calls USERMAIN, which reads one
''' line from a text file and shows it in a message box, before Main prints a closing notice.
''' </summary>
Module MyMain

    Private Sub USERMAIN()
        ' File number 1 links this open to the later LineInput and FileClose calls. The relative
        ' name resolves against the current working directory.
        FileOpen(1, "DateiName.txt", OpenMode.Input, OpenAccess.Read)

        ' einzelne Zeilen der Datei anzeigen
        Dim dateiInhalt As String
        ' Only the first line is read, without its line terminator.
        dateiInhalt = LineInput(1)
        FileClose(1)


        MsgBox("Es wurde: " & dateiInhalt & " gelesen !!!", , "Ausgabe-Box")

    End Sub

    Private MYUSER As UserDefault.cUserDefault

    Public Sub Main()
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY DraveNex MARTIN 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        MYUSER = New UserDefault.cUserDefault()
        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        End
    End Sub

End Module
