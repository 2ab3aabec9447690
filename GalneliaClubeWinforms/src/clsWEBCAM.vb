' Shows a live webcam preview inside a child window of a given parent handle and grabs still
' frames, using the Windows avicap32 capture API. initCam creates the capture window at
' OutputWidth by OutputHeight, and setCam connects the driver at idxDevice, starts the preview and
' sets iRunning. iRunning gates the lifecycle: closeCam, copyFrame and resetCam act only while it
' is True, and initCam returns at once while it is True. Size, device and rate changes take effect
' on the next initCam or resetCam.
Imports System.Runtime.InteropServices

Public Class clsWEBCAM

    Private Const WS_CHILD As Integer = &H40000000

    Private Const WS_VISIBLE As Integer = &H10000000

    Private Const WM_USER As Short = &H400S

    Private Const WM_CAP_DRIVER_CONNECT As Integer = (WM_USER + 10)

    Private Const WM_CAP_DRIVER_DISCONNECT As Integer = (WM_USER + 11)

    Private Const WM_CAP_DLG_VIDEOSOURCE As Integer = (WM_USER + 42)

    Private Const WM_CAP_SET_PREVIEW As Integer = (WM_USER + 50)

    Private Const WM_CAP_SET_PREVIEWRATE As Integer = (WM_USER + 52)

    Private Const WM_CAP_COPY As Long = (WM_USER + 30)


    Private iDevice As String

    Private idxDevice As Short

    Private hHwnd As Integer

    Private lwndC As Integer

    Private parentHwnd As Integer

    Public iRunning As Boolean

    ''' <summary>
    ''' Preview interval in milliseconds, not frames per second, so the default of 15 ms reports
    ''' about 67 through FPS.
    ''' </summary>
    Private CamFrameRate As Integer = 15

    Private OutputHeight As Integer = 240

    Private OutputWidth As Integer = 320


    Public Property CameraID() As Short
        Get
            Return idxDevice
        End Get
        Set(ByVal value As Short)
            idxDevice = value
        End Set
    End Property


    Public Property CameraAltura() As Integer
        Get
            Return OutputHeight
        End Get
        Set(ByVal value As Integer)
            OutputHeight = value
        End Set
    End Property


    Public Property CameraLargura() As Integer
        Get
            Return OutputWidth
        End Get
        Set(ByVal value As Integer)
            OutputWidth = value
        End Set
    End Property


    Public Sub resetCam()

        ' Rebuilds with the parent handle saved by the last initCam; DoEvents pumps pending window
        ' messages after teardown before the window is recreated.
        If iRunning = True Then
            closeCam()
            Application.DoEvents()
            initCam(parentHwnd)
        End If

    End Sub

    Public Sub initCam(ByVal parentH As Integer)

        If iRunning = True Then Exit Sub
        parentHwnd = parentH
        ' Height is narrowed with CShort, so values above 32767 throw an OverflowException.
        hHwnd = capCreateCaptureWindowA(iDevice, WS_VISIBLE Or WS_CHILD, 0, 0, OutputWidth, CShort(OutputHeight), parentH, 0)
        ' On a failed driver connect the new window is destroyed and iRunning stays False.
        If setCam = False Then
            DestroyWindow(hHwnd)
        End If

    End Sub

    Public Sub setFrameRate(ByVal iRate As Long)
        ' Converts frames per second to a millisecond interval, e.g. 30 gives CInt(33.33) = 33;
        ' zero gives Infinity and CInt throws.
        CamFrameRate = CInt(1000 / iRate)
        resetCam()
    End Sub

    Private Function setCam() As Boolean
        ' The connect message returns 1 on success; only then are the preview rate and preview
        ' mode set.
        If SendMessage(hHwnd, WM_CAP_DRIVER_CONNECT, idxDevice, "0") = 1 Then
            SendMessage(hHwnd, WM_CAP_SET_PREVIEWRATE, CShort(CamFrameRate), "0")
            SendMessage(hHwnd, WM_CAP_SET_PREVIEW, CShort(1), "0")
            iRunning = True
            Return True
        Else
            iRunning = False
            Return False
        End If
    End Function


    Public Function closeCam() As Boolean

        If iRunning = True Then
            ' Returns the disconnect result as a Boolean; when not running, the function returns
            ' its default of False.
            closeCam = SendMessage(hHwnd, WM_CAP_DRIVER_DISCONNECT, CShort(0), "0")
            Application.DoEvents()
            DestroyWindow(hHwnd)
            Application.DoEvents()
            iRunning = False
        End If

    End Function

    Public Function copyFrame() As System.Drawing.Bitmap
        Dim quadro As System.Drawing.Bitmap
        Dim oClip As IDataObject

        If iRunning = True Then
            quadro = Nothing

            ' The frame is copied to the system clipboard, replacing its contents, and read back
            ' from there.
            SendMessage(hHwnd, WM_CAP_COPY, CShort(0), "0")
            oClip = Clipboard.GetDataObject()

            ' Returns Nothing when the clipboard holds no bitmap.
            If oClip.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
                quadro = DirectCast(oClip.GetData(GetType(System.Drawing.Bitmap)), System.Drawing.Bitmap)
            End If


            Return quadro
        Else
            Return Nothing
        End If
    End Function

    Public Sub AbrirConfiguracoes()
        Try
            ' Opens the driver's video source dialog; any exception is discarded.
            SendMessage(hHwnd, WM_CAP_DLG_VIDEOSOURCE, idxDevice, "0")
        Catch ex As Exception
        End Try
    End Sub

    Public Function FPS() As Integer

        ' Reverses setFrameRate, e.g. 33 ms gives CInt(30.3) = 30.
        Return CInt(1000 / CamFrameRate)

    End Function


    <DllImport("user32", EntryPoint:="SendMessageA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Short, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lParam As String) As Integer
    End Function

    <DllImport("avicap32.dll", EntryPoint:="capCreateCaptureWindowA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function capCreateCaptureWindowA(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Short, ByVal hWndParent As Integer, ByVal nID As Integer) As Integer
    End Function

    <DllImport("user32", EntryPoint:="DestroyWindow", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function DestroyWindow(ByVal hndw As Integer) As Boolean
    End Function

End Class
