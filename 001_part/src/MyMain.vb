' Main prints a console banner and status lines and creates a cUserDefault. It then runs USERMAIN,
' which asks for a name and greets it in a message box, and finally prints the closing line.
Imports System
Imports UserDefault

Module MyMain

    Private MYUSER As cUserDefault

    Private Sub USERMAIN()

        Dim C As String
        C = InputBox("Wie heißt du ?", "Eingabe-Titel")
        ' InputBox returns an empty string both for blank input and for Cancel, so either case
        ' skips the greeting.
        If C = "" Then Exit Sub

        MsgBox("Es freut mich, " & C & ", dich echt kennen zu lernen!!! ", , "Ausgabe-Titel")

    End Sub

    ''' <summary>
    ''' InputBox and MsgBox show Windows dialogs, which normally need a single-threaded apartment.
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY BEISPIEL HANNA 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")

        MYUSER = New cUserDefault
        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        Call USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        End

    End Sub

End Module
