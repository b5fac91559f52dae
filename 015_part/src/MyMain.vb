' Main prints status lines, stores a new cUserDefault in MYUSER, then runs USERMAIN to roll and
' show the number before printing the end lines.
Imports UserDefault

Module MyMain

    Dim MYUSER As cUserDefault

    Private Function Random(ByVal StartWert As Integer) As Integer
        ' Rnd gives 0 to under 1, so Rnd 0.95 with StartWert 6 gives Int(5.7)+1 = 6.
        Random = CInt(Int(Rnd() * StartWert) + 1)
    End Function

    Private Sub USERMAIN()

        ' Seeds Rnd from the system timer, so runs differ.
        Randomize()


        Dim zufall As Integer
        Dim zufall2 As String

        zufall = Random(6)
        ' Str adds a leading space, which separates the number from "Zahl".
        zufall2 = Str(zufall)


        MsgBox("es wurde die Zahl" & zufall2 & " gewürfelt !!!", MsgBoxStyle.OkOnly, "Ausgabe-Box")

    End Sub


    Sub Main()

        Console.WriteLine(" ")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" * MK-DOS (C) BY HOFMANN STEFAN 2006 *")
        Console.WriteLine(" *************************************")
        Console.WriteLine(" ")
        Console.WriteLine(" ")

        Console.WriteLine(" MK-DOS > Programm is running ...")
        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")

        'USERLIBERRY INIT

        MYUSER = New cUserDefault


        Console.WriteLine(" MK-DOS > Prozess the Programm ...")

        'USERMAIN
        Call USERMAIN()

        Console.WriteLine(" ")
        Console.WriteLine(" MK-DOS > Programm is terminated ... ")
        Console.WriteLine(" ")

        End 'TERMINATED

    End Sub

End Module
