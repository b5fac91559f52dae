' Asks the user in an input box to switch a light on or off, turns the answer into a code, and
' shows a message box for that code. MyFunktion reads the text and returns -2 for cancel or empty,
' -1 for invalid, 0 for off and 1 for on. USERMAIN passes that code straight to MyProcedure. Main
' prints a banner, creates the library object, runs USERMAIN once and then ends the program with
' End.
Option Explicit On
Option Strict On

Module MyMain

#Region "Private Variables"
    'USERDEFAULT (USERLIB)
    Private MYUSER As UserDefault.cUserDefault
#End Region

#Region "Private Procedures"
    'USERPROCEDURE
    Private Sub MyProcedure(ByVal Wert As Integer)
        ' Each of the four codes MyFunktion can return selects exactly one message, and any other
        ' value shows nothing.
        If Wert = -2 Then
            MsgBox("Es wurde die Eingabe ab gebrochen !!!", MsgBoxStyle.OkOnly, "Ausgabe-Box")
        End If
        If Wert = -1 Then
            MsgBox("Es wurde eine ungültige Eingabe gemacht !!!", MsgBoxStyle.OkOnly, "Ausgabe-Box")
        End If
        If Wert = 0 Then
            MsgBox("Licht wurde AUS geschaltet !!!", MsgBoxStyle.OkOnly, "Ausgabe-Box")
        End If
        If Wert = 1 Then
            MsgBox("Licht wurde EIN geschaltet !!!", MsgBoxStyle.OkOnly, "Ausgabe-Box")
        End If
    End Sub

#End Region

#Region "Private Functions"
    'USERFUNCTION
    Private Function MyFunktion() As Integer
        Dim MyWert As String
        ' Starts at -1, so non-empty text other than the four exact spellings, such as "TRUE" or
        ' "yes", stays invalid.
        Dim MyReturn As Integer = -1
        MyWert = (InputBox("Soll ich das Licht EIN (True) oder AUS (False) schalten ?", "Eingabe-Box"))
        ' InputBox returns an empty string when cancelled, so both cancel and an empty OK give -2.
        If MyWert <> "" Then
            If MyWert = "False" Or MyWert = "false" Then
                MyReturn = 0
            End If
            If MyWert = "True" Or MyWert = "true" Then
                MyReturn = 1
            End If
        Else
            If MyWert = "" Then
                MyReturn = -2
            End If
        End If
        Return MyReturn
    End Function

#End Region

#Region "USERMAIN"
    'USERMAIN
    Private Sub USERMAIN()
        Dim MyWert As Integer
        MyWert = MyFunktion()
        MyProcedure(MyWert)
    End Sub
#End Region

    ''' <summary>
    ''' STAThread runs Main in a single-threaded apartment, which the Windows dialogs behind
    ''' InputBox and MsgBox expect.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()

        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY EXAMPLE AUTHOR 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")

        'Programm START -------------------------
        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
        ' The library object is created before USERMAIN runs.
        MYUSER = New UserDefault.cUserDefault

        Console.WriteLine(" MK-DOS > Prozess the Programm ...")
        USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        'Programm END ---------------------------
        End
    End Sub

End Module
