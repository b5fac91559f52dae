' Prints a start banner, creates one settings object and keeps it in a module-level field, then
' runs a local calculation routine. Afterwards it prints an end message and stops the process with
' End.
Imports System

Module MyMain

    'Es Folgt der Aufruf der Eigenständigen Schnittstelle
    Private Sub USERMAIN()
        ' In VB.NET this Dim makes all three variables Integer, not just MyR.
        Dim MyI, MyErg, MyR As Integer
        MyI = 10
        MyR = 10
        ' With these inputs, MyErg is 10 * 10 = 100.
        MyErg = MyI * MyR
    End Sub

    ''' <summary>
    ''' This field is Nothing until Main assigns it.
    ''' </summary>
    Dim MYUSER As UserDefault.cUserDefault


    <STAThread()>
    Public Sub Main()
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" * MK-DOS (C) BY HUBER JOHANNES 2006 *")
        System.Console.WriteLine(" *************************************")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" ")
        System.Console.WriteLine(" MK-DOS > Programm is running ...")
        System.Console.WriteLine(" ")


        System.Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        'Es Folgt der Aufruf des Kon. Inti der LIB_Systemsteuerungsklasse;
        'Danach kann die Ben.Klasse entleert werden
        MYUSER = New UserDefault.cUserDefault

        'Es Folgt der Eigenständige Aufruf = Verarbeitungsroutine
        System.Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        ' Runs after MYUSER is created, so code added to USERMAIN can rely on it being set.
        MyMain.USERMAIN()

        System.Console.WriteLine(" ")
        ' After this message, the End statement stops the process at once instead of returning
        ' from Main.
        System.Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        System.Console.WriteLine(" ")

        End
    End Sub


End Module 'MyMain
