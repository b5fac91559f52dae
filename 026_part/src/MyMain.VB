Option Strict On
Option Explicit On

Imports UserDefault

''' <summary>
''' Implement of the User
''' </summary>
Module MyMain

  Private MYUSER As cUserDefault

  Private Sub USERMAIN()

    Dim itmp1 As Integer
    Dim tmp As String

    itmp1 = 32000
    tmp = "Mein Text"

  End Sub
  ''' <summary>
  ''' Implement of the User
  ''' </summary>
  Sub Main()

    Console.WriteLine(" ")
    Console.WriteLine(" *************************************")
    Console.WriteLine(" * MK-DOS (C) BY JOHN SAMPLE 2006 *")
    Console.WriteLine(" *************************************")
    Console.WriteLine(" ")
    Console.WriteLine(" ")
    Console.WriteLine(" MK-DOS > Programm is running ...")
    Console.WriteLine(" ")

    'Inits bevor MyUser
    Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
    MYUSER = New cUserDefault
    Console.WriteLine(" MK-DOS > Prozess the Programm ...")

    'MyUser starts here
    USERMAIN()

    Console.WriteLine(" ")
    Console.WriteLine(" MK-DOS > Programm is terminated ... ")
    Console.WriteLine(" ")

    'End MyUser
    End

  End Sub

End Module
