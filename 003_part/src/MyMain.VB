Option Strict On
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports UserDefault
Imports UserDefault.ExtendedStrings
Imports CompilerBasic.ANSII
Imports CompilerBasic.ALGORITHMEN
Imports UserDefault.ALGORITHMEN

Module MyMain
#Region " Feldelemente "

	'Global Felder
	Private MYUSER As cUserDefault

#End Region
#Region " USER "

	Private Sub USERMAIN()
		'OBJEKTE LADEN BZW. ERZEUGEN
		'Form Ausgabe
		MYUSER.ShowViewPort()
		MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)
		MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadIcon(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "ICO\Icon.bmp")
		MYUSER.MYFASTVGAANIMATION.MYFASTVGA.LoadMap(MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "MAP\Test.map", MYUSER.MYFASTVGAANIMATION.MYFASTVGA.APIPath() & "AMA\Test.ama")
		MYUSER.MYFASTVGAANIMATION.MYFASTVGA.MakeMap()
		Do
			MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()
			MYUSER.MYFASTVGAANIMATION.MYFASTVGA.KopiereMap(True)
			MYUSER.MYFASTVGAANIMATION.MYFASTVGA.SchaueZBuffer()
			MYUSER.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Show Map")
			MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, 40)
		Loop Until MYUSER.CheckViewPort
		MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeMap()
		MYUSER.MYFASTVGAANIMATION.MYFASTVGA.FreeIcon()
		MYUSER.MYFASTVGAANIMATION.DeAktiviere()
		MYUSER.DeleteViewPort()
	End Sub

#End Region
#Region " MAIN "

	<STAThread()> _
	Public Sub Main()
		Console.WriteLine(" ")
		Console.WriteLine(" *************************************")
		Console.WriteLine(" * MK-DOS (C) BY BEISPIEL JONAS 2006 *")
		Console.WriteLine(" *************************************")
		Console.WriteLine(" ")
		Console.WriteLine(" ")
		Console.WriteLine(" MK-DOS > Programm is running ...")
		Console.WriteLine(" ")

		'OBJEKTE LADEN BZW. ERZEUGEN
		Console.WriteLine(" MK-DOS > Init Liberray for Programm ...")
		MYUSER = New cUserDefault()
		Console.WriteLine(" MK-DOS > Prozess the Programm ...")
		USERMAIN()

		Console.WriteLine(" ")
		Console.WriteLine(" MK-DOS > Programm is terminated ... ")
		Console.WriteLine(" ")
		End
	End Sub

#End Region
End Module
