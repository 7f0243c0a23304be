''' <summary>
''' The capture card driver's API, exported by AngeloRTV.dll. Each function answers 0 for success.
''' </summary>
Public Class AngeloRTV
    ''' <summary>
    ''' Called by the driver, on its own thread, for each frame that a port delivers.
    ''' </summary>
    Public Delegate Sub CallBack(ByVal BufferAddress As IntPtr, ByVal PortNo As Short)

    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Initial(ByVal PortNo As Short) As Integer
    End Function

    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Close(ByVal PortNo As Short) As Integer
    End Function

    ''' <summary>
    ''' Nothing as the callback clears it.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Set_Callback(ByVal PortNo As Short, ByVal CallBackProc As CallBack) As Integer
    End Function

    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Set_Color_Format(ByVal PortNo As Short, ByVal Byte_Pixel As Byte) As Integer
    End Function

    ''' <summary>
    ''' 2 for NTSC, 3 for PAL.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Set_Video_Format(ByVal PortNo As Short, ByVal Video_Format As Byte) As Integer
    End Function

    ''' <summary>
    ''' Item 5 puts every item back to its default.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Set_Image_Config(ByVal PortNo As Short, ByVal Item As Integer, ByVal Value As Integer) As Integer
    End Function

    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Select_Channel(ByVal PortNo As Short, ByVal Channel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Captures Frame_Num frames, or until stopped when it is -1.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Capture_Start(ByVal PortNo As Short, ByVal Frame_Num As Integer) As Integer
    End Function

    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Capture_Stop(ByVal PortNo As Short) As Integer
    End Function

    <DllImport("AngeloRTV.dll")> _
    Public Shared Function AngeloRTV_Get_Frame(ByVal PortNo As Short, ByRef Source_ptr As IntPtr, ByRef Width As Integer, ByRef Height As Integer, ByRef Buf_Offset As Integer) As Integer
    End Function
End Class
