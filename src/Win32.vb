Option Strict On

Imports System.Runtime.InteropServices

''' <summary>
''' The Windows functions that draw the gadget as a per-pixel-alpha layered window
''' (UpdateLayeredWindow with a memory DC) and keep its windows at the bottom.
''' </summary>
Public Class Win32

    ''' <summary>
    ''' AC_SRC_OVER is the only blend operation GDI defines; AC_SRC_ALPHA says the source bitmap has
    ''' per-pixel alpha, which must already be premultiplied into its colour channels.
    ''' </summary>
    Public Const AC_SRC_OVER As Byte = &H0
    Public Const AC_SRC_ALPHA As Byte = &H1
    ''' <summary>
    ''' With ULW_ALPHA, UpdateLayeredWindow blends using the BLENDFUNCTION it is passed. The window
    ''' must already have the WS_EX_LAYERED extended style, or the call fails.
    ''' </summary>
    Public Const ULW_ALPHA As Integer = &H2
    Public Const WS_EX_LAYERED As Integer = &H80000

    ''' <summary>
    ''' Size and Point match the native SIZE and POINT: two 32-bit integers in order. They are
    ''' passed ByRef, so the native side receives pointers.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure Size
        Public cx As Integer
        Public cy As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            cx = x
            cy = y
        End Sub
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure Point
        Public x As Integer
        Public y As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            Me.x = x
            Me.y = y
        End Sub
    End Structure

    ''' <summary>
    ''' Pack 1 keeps the four bytes adjacent, as in the native BLENDFUNCTION. SourceConstantAlpha
    ''' scales the whole window on top of its per-pixel alpha.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure BLENDFUNCTION
        Public BlendOp As Byte
        Public BlendFlags As Byte
        Public SourceConstantAlpha As Byte
        Public AlphaFormat As Byte
    End Structure

    ''' <summary>
    ''' Every DC taken with GetDC must be given back with ReleaseDC for the same window handle.
    ''' </summary>
    Public Declare Function GetDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr
    Public Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    Public Declare Function UpdateLayeredWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As Point, ByRef psize As Size, ByVal hdcSrc As IntPtr, ByRef pprSrc As Point, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Boolean
    Public Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' A memory DC is freed with DeleteDC. SelectObject returns the object it replaced, which goes
    ''' back into the DC before the bitmap is freed with DeleteObject.
    ''' </summary>
    Public Declare Function CreateCompatibleDC Lib "gdi32.dll" (ByVal hDC As IntPtr) As IntPtr
    Public Declare Function DeleteDC Lib "gdi32.dll" (ByVal hdc As IntPtr) As Boolean
    Public Declare Function SelectObject Lib "gdi32.dll" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean

    Public Declare Function CoInternetSetFeatureEnabled Lib "urlmon.dll" (ByVal FeatureEntry As Integer, ByVal dwFlags As Integer, ByVal fEnable As Boolean) As Integer

End Class
