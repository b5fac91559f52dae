''' <summary>
''' Prints a console banner, creates the user-default object, runs a name prompt and greeting
''' dialog, then prints closing lines and ends the process with End.
''' </summary>
Module MyMain

    Private MYUSER As UserDefault.cUserDefault

    Private Sub USERMAIN()
        Dim name As String
        ' InputBox returns an empty string on cancel, so the greeting then shows no name.
        name = InputBox("Wie heißt du ?", "Eingabe-Titel")
        MsgBox("Es freut mich, " & _
                name & _
                ", dich echt kennen zu lernen!!! ", MsgBoxStyle.OkOnly, "Ausgabe-Titel")
    End Sub

    ''' <summary>
    ''' InputBox and MsgBox show dialogs that expect a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY JOHN SAMPLE    2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        MYUSER = New UserDefault.cUserDefault()
        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        ' Both dialogs are modal, so the closing lines print only after the message box is
        ' dismissed.
        Call USERMAIN()
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")
        End
    End Sub
End Module
