' Prints a start banner to the console, creates a UserDefault.cUserDefault instance into MYUSER,
' then runs USERMAIN. USERMAIN asks for text in an input box, and MyProcedure shows an on or off
' message box when the answer is exactly True/true or False/false. Main then prints closing lines
' and stops the process with End.
Imports System.Math
Imports System.Convert
Imports Microsoft.VisualBasic.Compatibility
Imports UserDefault.cUserDefault

Module MyMain

    '---------------------------------
    '--> Const-und Var-Deklaration <--
    '---------------------------------

    Private MYUSER As UserDefault.cUserDefault

    '------------------------------
    '--> Benutzerspezifische-Methoden <--
    '------------------------------

    Private Sub MyProcedure(ByVal Schalter As Boolean)
        '---------------------
        '--- Hier könnte Ihr Programm laufen !!!
        '---------------------
        '--- Bin jetzt in Ihrer MyProcedure-Methode ...

        If Schalter = False Then
            ' A False switch gives the off message, and True gives the on message.
            MsgBox("Licht wurde AUS geschaltet !!!", , "Ausgabe-Box")
        Else
            MsgBox("Licht wurde EIN geschaltet !!!", , "Ausgabe-Box")
        End If

        '-- Ende von MyProcedure-Methode
    End Sub

    Private Sub USERMAIN()
        '-------------------------------------------------
        '--- Hier beginnt erst Ihr Quellcode zu LAUFEN !!!
        '-------------------------------------------------
        '--- Bin jetzt in Ihrer USERMAIN-Methode ...

        '--- Lokale Variabelen mit DIM initialisieren ...
        Dim MYVALUE As String

        ' InputBox returns an empty string when the user cancels or enters nothing.
        MYVALUE = InputBox("Soll ich das Licht EIN (True) oder AUS (False) schalten ?", "Eingabe-Box")

        ' An empty answer skips both checks, so no message box appears.
        If MYVALUE <> "" Then

            ' Only these two exact spellings match, so for example "FALSE" or " false" shows no
            ' message.
            If MYVALUE = "False" Or MYVALUE = "false" Then
                MyProcedure(False)
            End If

            ' This is a separate If rather than an ElseIf, but one answer can match only one of
            ' the two checks.
            If MYVALUE = "True" Or MYVALUE = "true" Then
                MyProcedure(True)
            End If

        End If

        '-- Ende von USERMAIN-Methode

    End Sub

#Region " Ihr Main-Prozedur ... Die - Onla what is running - Methode (MAIN) "

    '------------------------------------------
    '--- Jede Benutzermethode muss hier Starten
    '------------------------------------------

    Public Sub Main()

        '--- Initialisieren auf den STD-DOS Mode !!!
        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY MAX MUSTERMANN 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")

        '--- Alle Einsprungmethoden als Start 
        '--- und Vorbereitung von Themen starten

        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        ' MYUSER is set before USERMAIN runs.
        MYUSER = New UserDefault.cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        ' USERMAIN runs synchronously, so the closing lines print only after the input box and any
        ' message box are closed.
        USERMAIN()
        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        End

    End Sub

#End Region


End Module
