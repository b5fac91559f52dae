''' <summary>
''' The viewport window with its picture box, the mouse and key state read from it, and the
''' engines that the programs reach through MYFASTVGAANIMATION and MYFASTVGASOUND.
''' </summary>
Public Class cUserDefault

    Public MYFASTVGAANIMATION As New cFastVGAAnimation
    Public MYFASTVGASOUND As New cFastVGASound

    Private m_Form As Form
    Private m_Picture As PictureBox
    Private m_PictureG As Graphics
    Private m_Closed As Boolean
    Private m_MausX, m_MausY As Integer
    Private m_MausB As Byte
    Private ReadOnly m_Keys(255) As Boolean
    Private ReadOnly m_SleepTimer As Integer = 40

    ''' <summary>
    ''' Opens the window. The picture box keeps its own image, which GetPictureG draws on, so a
    ''' finished frame stays on screen until the next one.
    ''' </summary>
    Public Sub ShowViewPort()
        m_Form = New Form With {.Text = "ViewPort", .FormBorderStyle = FormBorderStyle.FixedSingle, .MaximizeBox = False, .KeyPreview = True, .ClientSize = New Size(640, 400)}
        m_Picture = New PictureBox With {.Dock = DockStyle.Fill, .Image = New Bitmap(640, 400)}
        m_PictureG = Graphics.FromImage(m_Picture.Image)
        m_Form.Controls.Add(m_Picture)
        AddHandler m_Form.FormClosed, Sub() m_Closed = True
        AddHandler m_Form.KeyDown, Sub(s, e) m_Keys(e.KeyValue And 255) = True
        AddHandler m_Form.KeyUp, Sub(s, e) m_Keys(e.KeyValue And 255) = False
        AddHandler m_Form.Deactivate, Sub() ClearKey()
        AddHandler m_Picture.MouseMove, AddressOf OnMaus
        AddHandler m_Picture.MouseDown, AddressOf OnMaus
        AddHandler m_Picture.MouseUp, AddressOf OnMaus
        m_Closed = False
        m_Form.Show()
        Application.DoEvents()
    End Sub

    Private Sub OnMaus(ByVal sender As Object, ByVal e As MouseEventArgs)
        m_MausX = e.X * 320 \ m_Picture.Width
        m_MausY = e.Y * 200 \ m_Picture.Height
        m_MausB = 0
        If (Control.MouseButtons And MouseButtons.Left) <> 0 Then m_MausB = m_MausB Or CByte(1)
        If (Control.MouseButtons And MouseButtons.Right) <> 0 Then m_MausB = m_MausB Or CByte(2)
        If (Control.MouseButtons And MouseButtons.Middle) <> 0 Then m_MausB = m_MausB Or CByte(4)
    End Sub

    Public Function GetPictureBox() As PictureBox
        Return m_Picture
    End Function

    Public Function GetPictureG() As Graphics
        Return m_PictureG
    End Function

    ''' <summary>
    ''' Shows the last frame, handles the window's pending events and tells whether the user has
    ''' closed it.
    ''' </summary>
    Public Function CheckViewPort() As Boolean
        If Not m_Closed Then m_Picture.Invalidate()
        Application.DoEvents()
        Return m_Closed
    End Function

    Public Sub DeleteViewPort()
        If Not m_Closed Then m_Form.Close()
        m_PictureG.Dispose()
        m_Form.Dispose()
        Application.DoEvents()
    End Sub

    Public Function GetMausX() As Integer
        Return m_MausX
    End Function

    Public Function GetMausY() As Integer
        Return m_MausY
    End Function

    Public Function GetMausB() As Byte
        Return m_MausB
    End Function

    Public Function GetKeyScann(ByVal Code As Integer) As Boolean
        Return m_Keys(Code And 255)
    End Function

    Public Sub ClearKey()
        Array.Clear(m_Keys, 0, m_Keys.Length)
    End Sub

    Public Sub ClearMaus()
        m_MausX = 0
        m_MausY = 0
        m_MausB = 0
    End Sub

    Public Function GetSleepTimer() As Integer
        Return m_SleepTimer
    End Function

End Class
