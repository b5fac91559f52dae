''' <summary>
''' Runs the program. It opens the view port, activates the animation system at the picture box
''' size, runs the game loop, then tears everything down in reverse order and ends the process. The
''' game loop loads the sprite, icon and map files from APIPath and creates objects from the map's
''' object table. Each frame it copies the map, steps every object according to its Idee, scrolls
''' the view to follow PL and presents the frame, repeating until CheckViewPort returns True.
''' </summary>
Module mMAIN
    Public MyUser As New UserDefault.cUserDefault

    ''' <summary>
    ''' Scroll offset of the view, recomputed each frame from PL's position.
    ''' </summary>
    Public XP, YP As Integer

    '*********************************************
    '* MAIN PROGRAMM
    '*********************************************
    Sub MAIN()

        MyUser.ShowViewPort()

        MyUser.MYFASTVGAANIMATION.Aktiviere(MyUser.GetPictureBox.Width, MyUser.GetPictureBox.Height)

        USERMAIN()

        MyUser.MYFASTVGAANIMATION.DeAktiviere()

        MyUser.DeleteViewPort()

        End

    End Sub
    ''' <summary>
    ''' Index of the object the view follows. It is set by the last type 1 entry in CogInitAll and
    ''' stays 0 if there is none.
    ''' </summary>
    Public PL As Integer

    '*********************************************
    '* MAIN PROGRAMM
    '*********************************************
    Private Sub CogFreeAll()
        For I As Integer = 0 To (MyUser.MYFASTVGAANIMATION.ObjekteMaximal)
            MyUser.MYFASTVGAANIMATION.ObjektFreigabe(I)
        Next
    End Sub

    '*********************************************
    '* MAIN PROGRAMM
    '*********************************************
    Private Sub CogInitAll(ByVal DualPlayField As Boolean)
        Dim T, X, Y As Integer
        ' Reads 240 entries of the map's object table. Type 1 creates a test sprite at that
        ' entry's X,Y; type 0 and all other types create nothing.
        For I As Integer = 0 To 239
            T = MyUser.MYFASTVGAANIMATION.MYFASTVGA.GetMapAmal(I)
            X = MyUser.MYFASTVGAANIMATION.MYFASTVGA.GetMapAmalX(I)
            Y = MyUser.MYFASTVGAANIMATION.MYFASTVGA.GetMapAmalY(I)
            Select Case T
                Case 0
                Case 1
                    PL = COGTestSpriteInit(X, Y, "TestSprite", "")
            End Select
        Next
    End Sub

    '*********************************************
    '* MAIN PROGRAMM
    '*********************************************
    Private Sub CogMoveAll(ByVal DualPlayField As Boolean)
        Dim Idee As String

        For I As Integer = 0 To MyUser.MYFASTVGAANIMATION.ObjekteMaximal
            ' Slots with an empty Idee are skipped first, then disabled ones. Idee then picks the
            ' play routine that runs.
            If MyUser.MYFASTVGAANIMATION.LeseIdee(I) <> "" Then
                If (MyUser.MYFASTVGAANIMATION.LeseEnabled(I) = True) Then

                    Idee = MyUser.MYFASTVGAANIMATION.LeseIdee(I)

                    Select Case Idee
                        Case "Blanko"
                        Case "TestSprite"
                            COGTestSpritePlay(I, DualPlayField)
                    End Select

                End If
            End If
        Next I
    End Sub

    '*********************************************
    '* MAIN PROGRAMM
    '*********************************************
    Private Sub USERMAIN()
        Dim DualPlayField As Boolean

        DualPlayField = True

        MyUser.MYFASTVGAANIMATION.MYFASTVGA.LoadSprite(MyUser.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "SPR\Sprite.bmp", MyUser.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "SPR\SpriteShadow.bmp")
        MyUser.MYFASTVGAANIMATION.MYFASTVGA.LoadIcon(MyUser.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "ICO\Icon.bmp")
        MyUser.MYFASTVGAANIMATION.MYFASTVGA.LoadMap(MyUser.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "MAP\Test.map", MyUser.MYFASTVGAANIMATION.MYFASTVGA.APIPath & "AMA\Test.ama")

        MyUser.MYFASTVGAANIMATION.MYFASTVGA.MakeMap()

        CogInitAll(DualPlayField)

        Do
            MyUser.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()

            MyUser.MYFASTVGAANIMATION.MYFASTVGA.KopiereMap(DualPlayField)

            CogMoveAll(DualPlayField)

            ' The position is offset by 160-16 and 100-16, then each axis is clamped. For example,
            ' player X 500 gives 356, clamped to 320, and Y 50 gives -34, clamped to 0.
            XP = MyUser.MYFASTVGAANIMATION.LeseObjektX(PL) - (160 - 16)
            YP = MyUser.MYFASTVGAANIMATION.LeseObjektY(PL) - (100 - 16)

            If XP <= 0 Then
                XP = 0
            End If
            If YP <= 0 Then
                YP = 0
            End If
            If XP >= 320 Then
                XP = 320
            End If
            If YP >= 192 Then
                YP = 192
            End If

            MyUser.MYFASTVGAANIMATION.MYFASTVGA.SchaueZBuffer(XP, YP)

            MyUser.MYFASTVGAANIMATION.MYFASTVGA.TextAusgabe(0, 5, "Objeckt Test", True, True)

            MyUser.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MyUser.GetPictureG, 40)
        Loop Until MyUser.CheckViewPort

        ' Cleanup runs only after the loop ends. Objects are freed and input state is cleared
        ' before the sprite, map and icon resources are released.
        CogFreeAll()

        MyUser.ClearKey()
        MyUser.ClearMaus()

        MyUser.MYFASTVGAANIMATION.MYFASTVGA.FreeSprite()
        MyUser.MYFASTVGAANIMATION.MYFASTVGA.FreeMap()
        MyUser.MYFASTVGAANIMATION.MYFASTVGA.FreeIcon()

    End Sub

End Module
