Imports System.Runtime.InteropServices

Namespace DWM
    ''' <summary>
    ''' The Desktop Window Manager calls behind the glass header. Where dwmapi.dll cannot be
    ''' loaded (Windows XP, Linux), composition counts as off.
    ''' </summary>
    Public Class Win32_API
        ''' <summary>
        ''' Declared as a class rather than a structure, so passing it by value to the native call
        ''' hands over a pointer to the four integers, which is what DwmExtendFrameIntoClientArea
        ''' takes.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Class MARGINS
            Public cxLeftWidth, cxRightWidth, cyTopHeight, cyBottomHeight As Integer
            ''' <summary>
            ''' Arguments arrive as left, top, right, bottom but are stored in the native field
            ''' order left, right, top, bottom, so New MARGINS(0, 40, 0, 0) extends the frame 40
            ''' pixels into the top of the client area only.
            ''' </summary>
            Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
                cxLeftWidth = left
                cyTopHeight = top
                cxRightWidth = right
                cyBottomHeight = bottom
            End Sub
        End Class

        ''' <summary>
        ''' Returns the native HRESULT unchanged, where 0 means success.
        ''' </summary>
        <DllImport("dwmapi.dll", EntryPoint:="DwmExtendFrameIntoClientArea")>
        Private Shared Function NativeExtendFrame(hWnd As IntPtr, margins As MARGINS) As Integer
        End Function

        ''' <summary>
        ''' The flag is marshalled as a four-byte Win32 BOOL.
        ''' </summary>
        <DllImport("dwmapi.dll", EntryPoint:="DwmIsCompositionEnabled")>
        Private Shared Function NativeIsCompositionEnabled(<MarshalAs(UnmanagedType.Bool)> ByRef enabled As Boolean) As Integer
        End Function

        ''' <summary>
        ''' Passes the HRESULT through and catches nothing, so a missing dwmapi.dll surfaces here as
        ''' DllNotFoundException; a prior DwmIsCompositionEnabled that returned True shows the
        ''' library loaded.
        ''' </summary>
        Public Shared Function DwmExtendFrameIntoClientArea(hWnd As IntPtr, margins As MARGINS) As Integer
            Return NativeExtendFrame(hWnd, margins)
        End Function

        ' Set once dwmapi.dll is found missing, so window messages do not each try to load it again.
        Private Shared s_NoDwm As Boolean

        Public Shared Function DwmIsCompositionEnabled() As Boolean
            Dim enabled As Boolean = False
            If s_NoDwm Then Return False
            Try
                ' The HRESULT is not checked, so the result is whatever the call left in enabled,
                ' which starts False.
                NativeIsCompositionEnabled(enabled)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                s_NoDwm = True
                Return False
            End Try
            Return enabled
        End Function
    End Class

    ''' <summary>Glowing text drawn on glass with the visual style's DrawThemeTextEx.</summary>
    Public Class TextOnGlass
        ''' <summary>
        ''' Flags for DTTOPTS.dwFlags: DTT_COMPOSITED draws with alpha for a composited window, and
        ''' DTT_GLOWSIZE makes iGlowSize take effect.
        ''' </summary>
        Private Const DTT_COMPOSITED As Integer = 8192
        Private Const DTT_GLOWSIZE As Integer = 2048
        ''' <summary>
        ''' DrawText format flags, of which only DT_WORDBREAK and DT_NOPREFIX are passed, so text
        ''' wraps inside the rectangle and an ampersand is drawn instead of being taken as a
        ''' mnemonic prefix.
        ''' </summary>
        Private Const DT_SINGLELINE As Integer = 32
        Private Const DT_WORDBREAK As Integer = 16
        Private Const DT_NOPREFIX As Integer = 2048
        ''' <summary>
        ''' Raster operation for BitBlt that copies the source pixels unchanged.
        ''' </summary>
        Private Const SRCCOPY As Integer = &HCC0020

        <StructLayout(LayoutKind.Sequential)>
        Private Structure RECT
            Public left, top, right, bottom As Integer
        End Structure

        ''' <summary>
        ''' Fields must stay in the native order; dwSize, filled from Marshal.SizeOf before the
        ''' call, tells the theme API which layout it is given, and fApplyOverlay is marshalled as a
        ''' four-byte BOOL.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Private Structure DTTOPTS
            Public dwSize, dwFlags, crText, crBorder, crShadow, iTextShadowType As Integer
            Public ptShadowOffset As Point
            Public iBorderSize, iFontPropId, iColorPropId, iStateId As Integer
            Public fApplyOverlay As Boolean
            Public iGlowSize As Integer
            Public pfnDrawTextCallback As IntPtr
            Public lParam As IntPtr
        End Structure

        ''' <summary>
        ''' Passed where CreateDIBSection expects a BITMAPINFO; an uncompressed 32-bit bitmap
        ''' (biCompression 0) needs no colour table after the header.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Private Structure BITMAPINFOHEADER
            Public biSize, biWidth, biHeight As Integer
            Public biPlanes, biBitCount As Short
            Public biCompression, biSizeImage, biXPelsPerMeter, biYPelsPerMeter, biClrUsed, biClrImportant As Integer
        End Structure

        <DllImport("gdi32.dll")> Private Shared Function CreateCompatibleDC(hdc As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")> Private Shared Function DeleteDC(hdc As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")> Private Shared Function SelectObject(hdc As IntPtr, obj As IntPtr) As IntPtr
        End Function
        <DllImport("gdi32.dll")> Private Shared Function DeleteObject(obj As IntPtr) As Boolean
        End Function
        <DllImport("gdi32.dll")> Private Shared Function CreateDIBSection(hdc As IntPtr, ByRef bmi As BITMAPINFOHEADER, usage As Integer, ByRef bits As IntPtr, section As IntPtr, offset As Integer) As IntPtr
        End Function
        <DllImport("gdi32.dll")> Private Shared Function BitBlt(hdc As IntPtr, x As Integer, y As Integer, w As Integer, h As Integer, src As IntPtr, sx As Integer, sy As Integer, rop As Integer) As Boolean
        End Function
        <DllImport("user32.dll")> Private Shared Function GetDC(hWnd As IntPtr) As IntPtr
        End Function
        <DllImport("user32.dll")> Private Shared Function ReleaseDC(hWnd As IntPtr, hdc As IntPtr) As Integer
        End Function
        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)> Private Shared Function OpenThemeData(hWnd As IntPtr, classList As String) As IntPtr
        End Function
        <DllImport("uxtheme.dll")> Private Shared Function CloseThemeData(theme As IntPtr) As Integer
        End Function
        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)> Private Shared Function DrawThemeTextEx(theme As IntPtr, hdc As IntPtr, part As Integer, state As Integer, text As String, length As Integer, flags As Integer, ByRef rc As RECT, ByRef options As DTTOPTS) As Integer
        End Function

        ''' <summary>
        ''' Draws into an off-screen 32-bit bitmap the size of ctlRectangle, with text laid out from
        ''' the bitmap's top-left corner, then copies the whole bitmap onto the window at
        ''' ctlRectangle's position in one blit; every GDI and theme handle taken here is released
        ''' at the end.
        ''' </summary>
        Public Sub DrawTextOnGlass(hWnd As IntPtr, text As String, font As Font, ctlRectangle As Rectangle, glowSize As Integer)
            Dim destDC As IntPtr = GetDC(hWnd)
            Dim memDC As IntPtr = CreateCompatibleDC(destDC)
            ' The negative height makes the bitmap top-down, and 32 bits per pixel give the alpha
            ' channel that DTT_COMPOSITED writes.
            Dim bmi As New BITMAPINFOHEADER With {.biSize = Marshal.SizeOf(GetType(BITMAPINFOHEADER)), .biWidth = ctlRectangle.Width,
                .biHeight = -ctlRectangle.Height, .biPlanes = 1, .biBitCount = 32}
            Dim bits As IntPtr
            Dim dib As IntPtr = CreateDIBSection(memDC, bmi, 0, bits, IntPtr.Zero, 0)
            ' ToHfont creates a GDI font handle that this method owns and frees with DeleteObject
            ' below.
            Dim hFont As IntPtr = font.ToHfont()
            Dim oldBitmap As IntPtr = SelectObject(memDC, dib)
            Dim oldFont As IntPtr = SelectObject(memDC, hFont)
            ' Theme data for composited window text; the handle is closed once the blit is done.
            Dim theme As IntPtr = OpenThemeData(hWnd, "CompositedWindow::Window")
            Dim options As New DTTOPTS With {.dwSize = Marshal.SizeOf(GetType(DTTOPTS)), .dwFlags = DTT_COMPOSITED Or DTT_GLOWSIZE, .iGlowSize = glowSize}
            Dim rc As New RECT With {.right = ctlRectangle.Width, .bottom = ctlRectangle.Height}
            ' Length -1 draws the whole string; with DT_WORDBREAK, lines wrap at rc's width, so a
            ' 200-pixel-wide rectangle wraps the text at 200 pixels.
            DrawThemeTextEx(theme, memDC, 0, 0, text, -1, DT_WORDBREAK Or DT_NOPREFIX, rc, options)
            BitBlt(destDC, ctlRectangle.Left, ctlRectangle.Top, ctlRectangle.Width, ctlRectangle.Height, memDC, 0, 0, SRCCOPY)
            CloseThemeData(theme)
            ' The original font and bitmap are selected back before the font and DIB are deleted,
            ' because GDI does not delete an object that is still selected into a DC.
            SelectObject(memDC, oldFont)
            SelectObject(memDC, oldBitmap)
            DeleteObject(hFont)
            DeleteObject(dib)
            DeleteDC(memDC)
            ReleaseDC(hWnd, destDC)
        End Sub

        ''' <summary>Black is what glass shows through, so the glass area is filled with it.</summary>
        Public Sub FillBlackRegion(graphics As Graphics, rectangle As Rectangle)
            graphics.FillRectangle(Brushes.Black, rectangle)
        End Sub
    End Class
End Namespace
