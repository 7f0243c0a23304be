' Shows live video from up to four capture ports of an AngeloRTV card, with one PictureBox and one
' frame counter per port. The library calls CallBackProc for each frame; it counts the frame,
' builds a 24-bit Bitmap over the frame buffer and sends a custom window message so that
' DefWndProc swaps that Bitmap into the port's PictureBox on the form's thread. Form1_Load must
' run first: it fills the control arrays, the window handle and the delegate, and counts the ports
' that initialize. The start button then clears old callbacks and configures and starts each
' counted port, and the stop button and form closing stop them again.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices


Partial Public Class Form1
    Inherits Form
    Private Const Port_Per_Card As Integer = 4

    Private bmp (Port_Per_Card-1) As Bitmap


    ''' <summary>
    ''' Kept in a field so that the delegate handed to the library stays referenced for as long as
    ''' capture may call it.
    ''' </summary>
    Private mycallback As AngeloRTV.CallBack

    Private m_handle As IntPtr
    ''' <summary>
    ''' Also serves as the loop variable in Load and in the button and close handlers;
    ''' CallBackProc's parameter of the same name hides it.
    ''' </summary>
    Private PortNo As Short = 0
    ''' <summary>
    ''' Count of ports whose AngeloRTV_Initial returned 0; every later loop runs over ports 0 to
    ''' this count minus one.
    ''' </summary>
    Private Initiated_PortNo As Short = 0
    Private m_width() As Integer = {0, 0, 0, 0}
    Private m_height() As Integer = {0, 0, 0, 0}
    Private Video_Format As Byte
    Private Color_Format As Byte
    Private Byte_Pixel As Byte = 3
    Private pbox (Port_Per_Card-1) As PictureBox
    Private tbox (Port_Per_Card-1) As TextBox
    Private Int_Count(Port_Per_Card-1) As UInt32

    ''' <summary>
    ''' &amp;H400 is WM_USER, the first message number free for a window's own use.
    ''' </summary>
    Private Const WM_Bmp As Integer = &H400
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInt32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' Handles the message CallBackProc sends; WParam holds the port index, which selects the
    ''' PictureBox, TextBox, counter and Bitmap.
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As Message)
        Select Case m.Msg
            Case Form1.WM_Bmp
                Dim Old_Image As Image = pbox(CInt(m.WParam)).Image
                tbox(CInt(m.WParam)).Text = Int_Count(CInt(m.WParam)).ToString()
                pbox(CInt(m.WParam)).Image = bmp(CInt(m.WParam))
                pbox(CInt(m.WParam)).Width = bmp(CInt(m.WParam)).Width
                pbox(CInt(m.WParam)).Height = bmp(CInt(m.WParam)).Height
                ' Release the frame that this one replaces; a callback still in flight from before a
                ' restart can bring the frame already shown once more, and that one stays
                If Old_Image IsNot Nothing AndAlso Old_Image IsNot bmp(CInt(m.WParam)) Then Old_Image.Dispose()
            Case Else
                MyBase.DefWndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' Runs once per frame for a port and touches no control directly, leaving all display work to
    ''' DefWndProc through the message.
    ''' </summary>
    Sub CallBackProc(ByVal BufferAddress As IntPtr, ByVal PortNo As Short)
        Dim Source_ptr As IntPtr() = {IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero}
        Dim Rev_Buf_Offset As Integer() = {0, 0, 0, 0}

        'Get Frame Information
        Int_Count(PortNo) = Int_Count(PortNo) + 1
        ' The Bitmap below takes its size from m_width and m_height for this port, with a row
        ' stride of width times Byte_Pixel, so 720 pixels give 2160 bytes per row.
        AngeloRTV.AngeloRTV_Get_Frame(PortNo, Source_ptr(PortNo), m_width(PortNo), m_height(PortNo), Rev_Buf_Offset(PortNo))
        ' Prepare Bitmap for display
        bmp(PortNo) = New Bitmap(m_width(PortNo), m_height(PortNo), m_width(PortNo) * Byte_Pixel, Imaging.PixelFormat.Format24bppRgb, BufferAddress)
        ' SendMessage blocks until the form's window procedure has handled the message, so this
        ' callback returns only after the new Bitmap is on screen.
        SendMessage(m_handle, WM_Bmp, CType(PortNo, IntPtr), IntPtr.Zero)
    End Sub

    ''' <summary>
    ''' Must finish before capture starts, because CallBackProc and DefWndProc rely on pbox, tbox,
    ''' m_handle and mycallback being set here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Initialize the PictureBox with bitmap
        pbox = New PictureBox() {pictureBox1, pictureBox2, pictureBox3, pictureBox4}
        tbox = New TextBox() {textBox_C0, textBox_C1, textBox_C2, textBox_C3}

        ' Initialize Handle
        m_handle = Me.Handle

        ' Initialize delegate
        mycallback = New AngeloRTV.CallBack(AddressOf CallBackProc)

        'Initialize Video Format
        comboBox_format.SelectedIndex = 0

        ' set to initial state
        radioButton_callback.Checked = True

        ' Initialize system
        For PortNo = 0 To Port_Per_Card - 1
            ' A return of 0 counts as success.
            If (AngeloRTV.AngeloRTV_Initial(PortNo) = 0) Then
                Initiated_PortNo = Initiated_PortNo + 1
            End If
        Next
    End Sub

    Private Sub button_start_Click(ByVal sender As Object, ByVal e As EventArgs) Handles button_start.Click
        ' Stop capture if it is previously in progress before enabling interrupt
        Dim i As Integer
        ' Every port is stopped, its callback removed and its counter reset, so a restart begins
        ' from stopped ports with counters at 0.
        For i = 0 To Initiated_PortNo - 1
            AngeloRTV.AngeloRTV_Capture_Stop(i)
            AngeloRTV.AngeloRTV_Set_Callback(i, Nothing)
            Int_Count(i) = 0
        Next

        ' Decide Video Format
        If (comboBox_format.SelectedIndex = 0) Then
            ' Index 0 of the combo box selects format 2, and any other index selects format 3.
            Video_Format = 2 'NTSC
        Else
            Video_Format = 3 'PAL
        End If

        ' Set Interrupt Callback
        For PortNo = 0 To Initiated_PortNo - 1
            ' The callback is set on all ports before any of them starts capturing.
            AngeloRTV.AngeloRTV_Set_Callback(PortNo, mycallback)
        Next

        ' Start capture for all ports
        For PortNo = 0 To Initiated_PortNo - 1
            ' Byte_Pixel of 3 matches the 24-bit pixel format that CallBackProc uses for its
            ' Bitmap.
            AngeloRTV.AngeloRTV_Set_Color_Format(PortNo, Byte_Pixel)
            AngeloRTV.AngeloRTV_Set_Video_Format(PortNo, Video_Format)
            AngeloRTV.AngeloRTV_Set_Image_Config(PortNo, 5, 0) ' recover to default setting
            AngeloRTV.AngeloRTV_Select_Channel(PortNo, 1)
            AngeloRTV.AngeloRTV_Capture_Start(PortNo, -1)
        Next
    End Sub

    Private Sub button_stop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles button_stop.Click
        ' Stops capture and detaches the callback but does not close the ports, so Start can run
        ' again.
        For PortNo = 0 To Initiated_PortNo - 1
            AngeloRTV.AngeloRTV_Capture_Stop(PortNo)
            AngeloRTV.AngeloRTV_Set_Callback(PortNo, Nothing)
        Next
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Each port is stopped before it is closed.
        For PortNo = 0 To Initiated_PortNo - 1
            AngeloRTV.AngeloRTV_Capture_Stop(PortNo)
            AngeloRTV.AngeloRTV_Close(PortNo)
        Next
    End Sub

End Class
