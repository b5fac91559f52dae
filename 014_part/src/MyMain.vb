' Main prints a console banner and progress lines, creates the cUserDefault instance kept in
' MYUSER, then runs USERMAIN's message box before printing a termination line and ending the
' program.
Option Strict Off
Option Explicit On

Module MyMain

    Private MYUSER As UserDefault.cUserDefault

    Private Sub USERMAIN()
        Dim zahl As Integer
        Dim s As String ' Define for s vaiable as string
        Dim t As String ' Define for t string
        zahl = 1000
        t = "Meine Zahl: "
        ' Str adds a leading space for non-negative numbers, so 1000 becomes " 1000" and the box
        ' shows "Meine Zahl:  1000" with two spaces.
        s = Str(zahl)
        MsgBox(t + s, MsgBoxStyle.OkOnly, "Ausgabe-Box")
    End Sub

    Public Sub Main()

        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY EXAMPLE PERSON 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        'Initialisierung
        MYUSER = New UserDefault.cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        ' Aufruf der USERMAIN, die man selbst Implementiert
        USERMAIN()

        ' Printed only after the message box is closed, because MsgBox blocks until dismissed.
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        'End
        End

    End Sub

End Module
