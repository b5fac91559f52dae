' Tests of the 28 programs and of the UserDefault library, run under Mono with an X display.
' A program's USERMAIN runs in this process as its Main joins it (MYUSER set to a new
' cUserDefault); a timer answers its dialogs and closes its viewport. Programs that only write to
' the console run whole under mono. Prints how many tests passed and failed.
Imports System.Reflection
Imports UserDefault

''' <summary>
''' Main passes each check to Test, which counts it as passed unless it throws; Gleich is the usual
''' way a check throws. Starte loads a program's assembly by name, sets its MYUSER field by
''' reflection and runs USERMAIN while a Windows Forms timer steps the run. On each tick the timer
''' collects message-box texts into Boxen, feeds text boxes from Antworten and hands the viewport to
''' a step function. Boxen and Antworten are shared by all checks, and Test empties both before each
''' one. Zeige, Pixel and HatText read results from the viewport's image, Ausgabe captures the
''' console within this process, and Konsole runs a console program as a separate mono process.
''' </summary>
Module Tests

    ''' <summary>
    ''' These counts are printed at the end, and m_Failed decides the exit code.
    ''' </summary>
    Private m_Passed, m_Failed As Integer
    ''' <summary>
    ''' Boxen keeps message texts in the order the timer found them; Antworten gives one answer per
    ''' text box, and Dequeue on an empty queue throws.
    ''' </summary>
    Private ReadOnly Boxen As New List(Of String)
    Private ReadOnly Antworten As New Queue(Of String)
    ''' <summary>
    ''' IgnoreCase lets names such as MYUSER and USERMAIN match whatever casing the program uses,
    ''' and NonPublic with Static reaches module members that are not public.
    ''' </summary>
    Private Const ALLES As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.IgnoreCase

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for the viewport and the dialogs the
    ''' programs open.
    ''' </summary>
    <STAThread()> Sub Main()
        Test("001 greets the name typed in, and nobody without one", Sub()
            Antworten.Enqueue("Anna")
            Starte("001_part")
            Gleich("Es freut mich, Anna, dich echt kennen zu lernen!!! ", Boxen(0))
            Boxen.Clear()
            ' With an empty answer the program must show no message at all.
            Antworten.Enqueue("")
            Starte("001_part")
            Gleich(0, Boxen.Count)
        End Sub)
        Test("002 warns five times", Sub()
            Starte("002_part")
            Gleich(5, Boxen.Count)
        End Sub)
        Test("003 shows the map's icons and its caption", Sub()
            Gleich("128 True", Zeige("003_part", New Point(200, 8)))
        End Sub)
        Test("004 writes label and number to the console", Sub()
            Dim S = Ausgabe(Sub() Starte("004_part"))
            Gleich(True, S.Contains("Meine Zahl: " & Environment.NewLine & "1000"), S)
            Gleich("Die Message-Box kann keine Zahlen ausgeben, die Console kann es jedoch dagegen !!!", Boxen(0))
        End Sub)
        Test("005 switches the light, refuses other answers and tells a cancel", Sub()
            ' Each case is the answer to type, then a text that the run's only message must
            ' contain; Single throws unless exactly one message appeared.
            For Each Fall In {"true|EIN geschaltet", "False|AUS geschaltet", "TRUE|ungültige Eingabe", "|Eingabe ab gebrochen"}
                Boxen.Clear()
                Antworten.Enqueue(Fall.Split("|"c)(0))
                Starte("005_part")
                Gleich(True, Boxen.Single.Contains(Fall.Split("|"c)(1)), Fall)
            Next
        End Sub)
        Test("006 reads the mouse in back-buffer pixels", Sub()
            Dim X, Y As Integer
            Starte("006_part", Function(U, N)
                ' The picture box fills the 640 x 400 client area, so OnMaus scales 320 x 320 \
                ' 640 = 160 and 200 x 200 \ 400 = 100. Rufe raises MouseMove through the protected
                ' OnMouseMove.
                If N = 2 Then Rufe(U.GetPictureBox, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 320, 200, 0))
                X = U.GetMausX : Y = U.GetMausY
                Return N >= 4
            End Function)
            Gleich(160, X)
            Gleich(100, Y)
        End Sub)
        Test("007 stops its object at the blocking map column, the view following", Sub()
            Dim X, Y, Farbe As Integer
            Dim Exist As Boolean = True
            ' The run closes on the first tick where object 1 no longer exists, so the values
            ' checked are the ones read on that tick.
            Starte("007_part", Function(U, N)
                Exist = U.MYFASTVGAANIMATION.LeseExist(1)
                X = U.MYFASTVGAANIMATION.LeseObjektX(1)
                Y = U.MYFASTVGAANIMATION.LeseObjektY(1)
                Farbe = Pixel(U, 165, 20)
                Return Not Exist
            End Function)
            Gleich(False, Exist)
            Gleich(304, X)
            Gleich(194, Y)
            Gleich(128, Farbe)
        End Sub)
        Test("008 moves its sprite over the picture with the mouse, kept inside", Sub()
            Dim Lage As New List(Of Point)
            Dim Sprite, Bild As Integer
            Starte("008_part", Function(U, N)
                ' The mouse goes to window 200,120 (back buffer 100,60) on tick 2 and to the
                ' corner on tick 6; place and pixels are sampled on ticks 5 and 9.
                If N = 2 Then Rufe(U.GetPictureBox, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 200, 120, 0))
                If N = 6 Then Rufe(U.GetPictureBox, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                If N = 5 Then
                    Lage.Add(New Point(U.MYFASTVGAANIMATION.LeseObjektX(0), U.MYFASTVGAANIMATION.LeseObjektY(0)))
                    Sprite = Pixel(U, 100, 60)
                    Bild = Pixel(U, 10, 150)
                End If
                If N = 9 Then Lage.Add(New Point(U.MYFASTVGAANIMATION.LeseObjektX(0), U.MYFASTVGAANIMATION.LeseObjektY(0)))
                Return N >= 9
            End Function)
            Gleich("{X=84,Y=44}{X=0,Y=0}", Lage(0).ToString & Lage(1).ToString)
            Gleich(True, Sprite >= 160, "sprite " & Sprite)
            Gleich(64, Bild)
        End Sub)
        Test("009 stops object 2 where it meets object 1", Sub()
            Dim X As Integer
            Dim Exist As Boolean = True
            ' The run ends once the program clears object 2's Exist flag.
            Starte("009_part", Function(U, N)
                Exist = U.MYFASTVGAANIMATION.LeseExist(2)
                X = U.MYFASTVGAANIMATION.LeseObjektX(2)
                Return Not Exist
            End Function)
            Gleich(False, Exist)
            Gleich(80, X)
        End Sub)
        Test("010 refuses the payout", Sub()
            Starte("010_part")
            Gleich("Auszahlung ist leider nicht möglich, da zuwenig Geld auf Konto", Boxen.Single)
        End Sub)
        Test("011 greets the compiler world", Sub() Gleich(True, Konsole("011_part").Contains(" Hallo, Compliler-Welt !!! ")))
        Test("012 switches the light only on true or false", Sub()
            For Each Fall In {"true|Licht wurde EIN geschaltet !!!", "false|Licht wurde AUS geschaltet !!!", "FALSE|", "|"}
                Boxen.Clear()
                Antworten.Enqueue(Fall.Split("|"c)(0))
                Starte("012_part")
                Gleich(Fall.Split("|"c)(1), String.Join("", Boxen), Fall)
            Next
        End Sub)
        ' Splitting on the phrase gives one more piece than there are occurrences, hence the -1.
        Test("013 counts ten times", Sub() Gleich(10, Konsole("013_part").Split({" Hier zähle ich !!! "}, StringSplitOptions.None).Length - 1))
        Test("014 shows the number as Str writes it", Sub()
            Starte("014_part")
            Gleich("Meine Zahl:  1000", Boxen.Single)
        End Sub)
        Test("015 rolls 1 to 6", Sub()
            For I As Integer = 1 To 10
                Starte("015_part")
            Next
            For Each Box In Boxen
                Gleich(True, Text.RegularExpressions.Regex.IsMatch(Box, "^es wurde die Zahl [1-6] gewürfelt !!!$"), Box)
            Next
            Gleich(10, Boxen.Count)
        End Sub)
        Test("016 plays a wave while its window is open", Sub() Gleich("True", Zeige("016_part")))
        Test("017 arrow keys move the figure until the map blocks it, the view following", Sub()
            ' Because this module is not MyMain, Starte opens the viewport and activates the
            ' engine itself.
            Dim Modul As Type = Assembly.Load("017_WindowsApplication1").GetType("WindowsApplication1.mMAIN")
            Dim X, Y As Integer
            Dim Letzte As Integer = -1
            Starte("017_WindowsApplication1", Function(U, N)
                ' PL is read anew on every tick, so the value the running program holds at that
                ' moment is used.
                Dim PL As Integer = CInt(Modul.GetField("PL").GetValue(Nothing))
                If N = 2 Then Rufe(U.GetPictureBox.FindForm, "OnKeyDown", New KeyEventArgs(Keys.Right))
                X = U.MYFASTVGAANIMATION.LeseObjektX(PL)
                Y = U.MYFASTVGAANIMATION.LeseObjektY(PL)
                ' Every tenth tick X is compared with the last sample; no change over ten ticks
                ' means the figure has stopped, which ends the run.
                If N Mod 10 = 0 Then
                    If X = Letzte Then Return True
                    Letzte = X
                End If
                Return False
            End Function, "WindowsApplication1.mMAIN")
            Gleich(301, X)
            Gleich(64, Y)
            Gleich(157, CInt(Modul.GetField("XP").GetValue(Nothing)))
            Dim Halt As Integer
            Starte("017_WindowsApplication1", Function(U, N)
                Dim PL As Integer = CInt(Modul.GetField("PL").GetValue(Nothing))
                If N = 2 Then Rufe(U.GetPictureBox.FindForm, "OnKeyDown", New KeyEventArgs(Keys.Right))
                ' OnDeactivate raises Deactivate, which cUserDefault answers with ClearKey, so the
                ' held right arrow must be forgotten and X must stay as sampled on tick 5.
                If N = 4 Then Rufe(U.GetPictureBox.FindForm, "OnDeactivate", EventArgs.Empty)
                If N = 5 Then Halt = U.MYFASTVGAANIMATION.LeseObjektX(PL)
                X = U.MYFASTVGAANIMATION.LeseObjektX(PL)
                Return N >= 15
            End Function, "WindowsApplication1.mMAIN")
            Gleich(Halt, X, "a key held when the window lost focus")
        End Sub)
        Test("024 writes the file that 018 reads back", Sub()
            Dim Alt As String = Environment.CurrentDirectory
            ' A per-process temporary folder takes the file that 024 writes and 018 reads by
            ' relative path; the Finally block restores the folder.
            Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "Tests" & Process.GetCurrentProcess.Id)).FullName
            Try
                Starte("024_part")
                Starte("018_part")
            Finally
                Environment.CurrentDirectory = Alt
            End Try
            Gleich("Es wurde was geschrieben !!!|Es wurde: ""Meine Datei !!!"" gelesen !!!", String.Join("|", Boxen))
        End Sub)
        ' The same split-and-count approach as for 013, on runs of 80 hashes followed by a space.
        Test("019 writes twenty hash runs", Sub() Gleich(20, Konsole("019_part").Split({New String("#"c, 80) & " "}, StringSplitOptions.None).Length - 1))
        Test("020 shows icon 1", Sub()
            Gleich("128 0 True", Zeige("020_part", New Point(58, 58), New Point(40, 40)))
        End Sub)
        Test("021 cycles the sprite's frames", Sub()
            Dim Farben As New HashSet(Of Integer)
            Starte("021_part", Function(U, N)
                Farben.Add(Pixel(U, 116, 116))
                Return N >= 40
            End Function)
            ' Over 40 ticks the sampled pixel must take both values, which shows that the frame
            ' changes.
            Gleich(True, Farben.Contains(192) AndAlso Farben.Contains(160), String.Join(",", Farben))
        End Sub)
        Test("022 plays its MIDI file until the window closes", Sub()
            Dim S = Ausgabe(Sub() Starte("022_part"))
            ' [\s\S]* spans line breaks, so the Stop line may follow the Play line anywhere later
            ' in the output.
            Gleich(True, Text.RegularExpressions.Regex.IsMatch(S, "Play .*Musik\.mid \(\d+ Tracks\)[\s\S]*Stop .*Musik\.mid"), S)
        End Sub)
        For Each Programm In {"023_part", "026_part"}
            Test(Programm & " runs to its end", Sub() Gleich(True, Konsole(Programm).Contains("MK-DOS > Programm is terminated")))
        Next
        Test("025 greets the name typed in", Sub()
            Antworten.Enqueue("Anna")
            Starte("025_part")
            Gleich("Es freut mich, Anna, dich echt kennen zu lernen!!! ", Boxen.Single)
        End Sub)
        Test("027 shows the picture under its caption", Sub()
            Gleich("64 True", Zeige("027_part", New Point(200, 150)))
        End Sub)
        Test("028 shows sprite frame 1", Sub()
            Gleich("192 True", Zeige("028_part", New Point(136, 26)))
        End Sub)

        ' The remaining checks drive the engines directly, without a program.
        Test("Objects step as on a numeric keypad", Sub()
            Dim A As New cFastVGAAnimation
            Dim Schritte As String = ""
            For Richtung As Integer = 0 To 9
                A.SetzeObjekt(100, 100, 2, 3, Richtung, 32, 32, 0)
                A.MoveObjekt(0)
                Schritte &= (A.LeseObjektX(0) - 100) & "," & (A.LeseObjektY(0) - 100) & " "
            Next
            Gleich("0,0 -2,3 0,3 2,3 -2,0 0,0 2,0 -2,-3 0,-3 2,-3 ", Schritte)
        End Sub)
        Test("Objects collide when they overlap, not when they touch", Sub()
            Dim A As New cFastVGAAnimation
            Dim Ergebnis As String = ""
            A.SetzeObjekt(0, 0, 0, 0, 0, 32, 32, 1)
            ' 32,0 and 0,32 only touch object 1's right and bottom edges, -32,0 touches its left
            ' edge, and 31,31 overlaps it by one pixel.
            For Each Lage In {New Point(32, 0), New Point(31, 31), New Point(0, 32), New Point(-32, 0)}
                A.SetzeObjekt(Lage.X, Lage.Y, 0, 0, 0, 32, 32, 2)
                Ergebnis &= A.LeseObjektCollision(1, 2) & " "
            Next
            Gleich("False True False False ", Ergebnis)
        End Sub)
        Test("An animation loops, or stays on its last frame", Sub()
            For Each Fall In {"True|192 160 192 160 ", "False|192 160 160 160 "}
                Dim A As New cFastVGAAnimation
                Dim Ziel As New Bitmap(320, 200)
                ' With Aktiviere(320, 200) the frame is drawn unscaled into Ziel, so Ziel's pixel
                ' 5,5 is back-buffer pixel 5,5, inside the sprite drawn at object 0's place 0,0.
                A.Aktiviere(320, 200)
                A.MYFASTVGA.LoadSprite(A.MYFASTVGA.APIPath & "SPR\Sprite.bmp", A.MYFASTVGA.APIPath & "SPR\SpriteShadow.bmp")
                A.SetzeAnimation(1, 2, 1, CBool(Fall.Split("|"c)(0)), 0)
                Dim Bilder As String = ""
                For I As Integer = 1 To 4
                    A.MYFASTVGA.StartSynchronisation()
                    A.Animation(0)
                    A.MYFASTVGA.EndeSynchronisation(Graphics.FromImage(Ziel))
                    Bilder &= Ziel.GetPixel(5, 5).R & " "
                Next
                Gleich(Fall.Split("|"c)(1), Bilder, Fall)
            Next
        End Sub)
        Test("Map cells are 16 pixels; the object list gives type and place", Sub()
            Dim V As New cFastVGA
            V.LoadMap(V.APIPath & "MAP\Test.map", V.APIPath & "AMA\Test.ama")
            Dim Typen As String = ""
            ' X 319 and 320 lie in cell columns 19 and 20, 335 and 336 in columns 20 and 21, and Y
            ' 15 and 16 in rows 0 and 1.
            For Each Lage In {New Point(319, 100), New Point(320, 100), New Point(335, 100), New Point(336, 100), New Point(100, 15), New Point(100, 16)}
                Typen &= V.GetMap(V.GetMapOffset(Lage.X, Lage.Y))
            Next
            Gleich("022010", Typen)
            Gleich("1 64 64 0", V.GetMapAmal(0) & " " & V.GetMapAmalX(0) & " " & V.GetMapAmalY(0) & " " & V.GetMapAmal(1))
        End Sub)
        Test("LeseMID refuses a file that is not MIDI", Sub()
            Dim Sound As New cFastVGASound
            Try
                ' The file is a wave, so LeseMID must throw; reaching the Throw below fails the
                ' check.
                Sound.LeseMID(New cFastVGA().APIPath & "WAV\Sound.wav")
            Catch
                Exit Sub
            End Try
            Throw New Exception("read")
        End Sub)

        Console.WriteLine(m_Passed & " passed, " & m_Failed & " failed")
        ' The exit code is 1 when any check failed, so a calling script can tell.
        Environment.Exit(If(m_Failed = 0, 0, 1))
    End Sub

    ''' <summary>
    ''' Both shared queues are emptied first, so leftovers of a failed check cannot leak into the
    ''' next one.
    ''' </summary>
    Private Sub Test(ByVal Name As String, ByVal Pruefe As Action)
        Boxen.Clear()
        Antworten.Clear()
        Try
            Pruefe()
            m_Passed += 1
            Console.WriteLine("PASS " & Name)
        Catch ex As Exception
            m_Failed += 1
            Console.WriteLine("FAIL " & Name & ": " & ex.ToString)
        End Try
    End Sub

    Private Sub Gleich(ByVal Erwartet As Object, ByVal Ist As Object, Optional ByVal Was As String = "")
        ' Object.Equals compares boxed values, so Integer 5 equals Integer 5 but never the String
        ' "5".
        If Not Object.Equals(Erwartet, Ist) Then Throw New Exception("expected <" & CStr(Erwartet) & "> got <" & CStr(Ist) & "> " & Was)
    End Sub

    ''' <summary>
    ''' Runs USERMAIN of a program with a new cUserDefault in its MYUSER, as its Main does. Every
    ''' 50 ms a timer answers the dialogs (Mono's message box keeps its text in msgbox_text) and
    ''' gives the viewport to Schritt with the tick number; True, or 20 s, closes it.
    ''' </summary>
    Private Function Starte(ByVal Programm As String, Optional ByVal Schritt As Func(Of cUserDefault, Integer, Boolean) = Nothing, Optional ByVal Modul As String = "MyMain") As cUserDefault
        ' Assembly.Load resolves the program by assembly name; its module is found by the full
        ' type name in Modul.
        Dim T As Type = Assembly.Load(Programm).GetType(Modul)
        Dim User As New cUserDefault
        ' MYUSER is a shared field, hence Nothing as the target.
        T.GetField("MYUSER", ALLES).SetValue(Nothing, User)
        ' Only for a module other than MyMain does Starte open the viewport and activate the
        ' engine at the picture box size, and it tears both down after USERMAIN returns.
        Dim MAIN As Boolean = Modul <> "MyMain"
        If MAIN Then
            User.ShowViewPort()
            User.MYFASTVGAANIMATION.Aktiviere(User.GetPictureBox.Width, User.GetPictureBox.Height)
        End If
        Dim N As Integer
        ' A Windows Forms timer ticks on this thread's message loop, so its handler runs only
        ' while USERMAIN pumps messages, such as through DoEvents or a modal dialog.
        Dim Takt As New Timer With {.Interval = 50}
        AddHandler Takt.Tick, Sub()
            N += 1
            ' ToArray takes a snapshot, because closing a form changes OpenForms during the loop.
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If User.GetPictureBox IsNot Nothing AndAlso F Is User.GetPictureBox.FindForm Then
                    ' 400 ticks of 50 ms make the 20 s limit; without Schritt the viewport closes
                    ' on tick 5.
                    If N > 400 OrElse If(Schritt Is Nothing, N >= 5, Schritt(User, N)) Then F.Close()
                Else
                    ' Any other open form is handled as a dialog: Mono's message box gives its
                    ' text, and every text box receives the next answer.
                    Dim Text As FieldInfo = F.GetType.GetField("msgbox_text", ALLES)
                    If Text IsNot Nothing Then Boxen.Add(CStr(Text.GetValue(F)))
                    For Each C As Control In F.Controls
                        If TypeOf C Is TextBox Then C.Text = Antworten.Dequeue()
                    Next
                    ' Setting DialogResult closes the modal dialog and returns OK to the program.
                    F.DialogResult = DialogResult.OK
                End If
            Next
        End Sub
        Takt.Start()
        Try
            ' Invoke blocks until USERMAIN returns, and exceptions from the program arrive wrapped
            ' in TargetInvocationException.
            T.GetMethod("USERMAIN", ALLES).Invoke(Nothing, Nothing)
        Finally
            ' Disposing the timer in the Finally block stops the ticks even when the program
            ' throws.
            Takt.Dispose()
        End Try
        If MAIN Then
            User.MYFASTVGAANIMATION.DeAktiviere()
            User.DeleteViewPort()
        End If
        Return User
    End Function

    ''' <summary>
    ''' Runs a viewport program for five ticks and gives the red parts of its back-buffer pixels at
    ''' Punkte and whether its caption shows, e.g. "128 0 True".
    ''' </summary>
    Private Function Zeige(ByVal Programm As String, ByVal ParamArray Punkte() As Point) As String
        Dim Ergebnis As String = ""
        Starte(Programm, Function(U, N)
            ' The result is rebuilt on every tick, so the string returned is the one from tick 5,
            ' when the viewport closes.
            Ergebnis = ""
            For Each P As Point In Punkte
                Ergebnis &= Pixel(U, P.X, P.Y) & " "
            Next
            Ergebnis &= HatText(U)
            Return N >= 5
        End Function)
        Return Ergebnis
    End Function

    Private Sub Rufe(ByVal Ziel As Control, ByVal Methode As String, ByVal Argument As EventArgs)
        ' Calling the protected On methods by reflection raises the control's events as if the
        ' user had acted.
        Ziel.GetType.GetMethod(Methode, ALLES).Invoke(Ziel, {Argument})
    End Sub

    ''' <summary>
    ''' The red part of the viewport's pixel at back-buffer X, Y (the window shows it twice as big).
    ''' </summary>
    Private Function Pixel(ByVal User As cUserDefault, ByVal X As Integer, ByVal Y As Integer) As Integer
        ' The picture box image is 640 x 400, twice the back buffer, so X x 2 + 1 samples inside
        ' the 2 x 2 block of one back-buffer pixel.
        Return CType(User.GetPictureBox.Image, Bitmap).GetPixel(X * 2 + 1, Y * 2 + 1).R
    End Function

    ''' <summary>
    ''' Whether white caption text stands at the top left of the viewport.
    ''' </summary>
    Private Function HatText(ByVal User As cUserDefault) As Boolean
        ' The scan covers back-buffer X 0 to 80 and Y 5 to 15; any pixel whose red part is above
        ' 230 counts as caption text.
        For X As Integer = 0 To 80
            For Y As Integer = 5 To 15
                If Pixel(User, X, Y) > 230 Then Return True
            Next
        Next
        Return False
    End Function

    Private Function Ausgabe(ByVal Tue As Action) As String
        ' Console output is redirected only while Tue runs and is restored even if Tue throws.
        Dim Alt As IO.TextWriter = Console.Out
        Dim Neu As New IO.StringWriter
        Console.SetOut(Neu)
        Try
            Tue()
        Finally
            Console.SetOut(Alt)
        End Try
        Return Neu.ToString
    End Function

    ''' <summary>
    ''' Runs a whole console program under mono and gives its output; it must end with exit code 0.
    ''' </summary>
    Private Function Konsole(ByVal Programm As String) As String
        ' The working folder is the test's own, so the program's exe is found there.
        Dim Start As New ProcessStartInfo("mono", Programm & ".exe") With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        Using P As Process = Process.Start(Start)
            ' The output is read to its end before WaitForExit, so a full pipe cannot stall the
            ' child process.
            Dim S As String = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Gleich(0, P.ExitCode, "exit code")
            Return S
        End Using
    End Function

End Module

