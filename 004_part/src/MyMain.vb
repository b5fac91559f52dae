' Prints a banner, creates the user-library object, then runs USERMAIN, which writes a label and a
' converted number to the console and shows a message box before the process ends.
Imports System.Console
Imports UserDefault

Module MyMain

    ''' <summary>
    ''' Set in Main before USERMAIN runs; USERMAIN itself never reads it.
    ''' </summary>
    Dim MYUSER As cUserDefault
    Sub USERMAIN()

        Dim myString As String = "Meine Zahl: "
        Dim intWert As Integer
        Dim sw As String = "1000"

        ' Val reads "1000" as the Double 1000, which is then stored in the Integer; text with a
        ' non-numeric tail such as "12ab" would give 12.
        intWert = Val(sw)

        WriteLine(myString)
        WriteLine(intWert)
        MsgBox("Die Message-Box kann keine Zahlen ausgeben, die Console kann es jedoch dagegen !!!", , "Aisgabe-Box")

    End Sub

    Sub Main()

        WriteLine(" ")
        WriteLine(" *************************************")
        WriteLine(" * MK-DOS (C) BY LEHNER MICHAEL 2006 *")
        WriteLine(" *************************************")
        WriteLine(" ")
        WriteLine(" ")

        WriteLine(" MK-DOS > Programm is running ...")
        WriteLine(" ")

        WriteLine(" MK-DOS > Init Liberray for Programm ...")
        MYUSER = New cUserDefault

        WriteLine(" MK-DOS > Prozess the Programm ...")
        ' Runs only after MYUSER has been created.
        USERMAIN()

        WriteLine(" ")
        WriteLine(" MK-DOS > Programm is terminated ... ")
        WriteLine(" ")

        End

    End Sub


End Module
