''' <summary>
''' Exposes gdi32 region functions as shared Declare members, along with the mode values for
''' CombineRgn. CreateRectRgn and CreateRoundRectRgn return region handles. CombineRgn writes its
''' result into an existing destination region. DeleteObject releases a handle once it is no longer
''' selected or needed.
''' </summary>
Public Class GDI32Wrappers

    Public Declare Function CreateRectRgn Lib "gdi32.dll" (ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As IntPtr
    Public Declare Function CreateRoundRectRgn Lib "gdi32.dll" (ByVal X1 As Integer, ByVal Y1 As Integer, _
ByVal X2 As Integer, ByVal Y2 As Integer, _
ByVal EllipseWidth As Integer, ByVal EllipseHeight As Integer) As IntPtr

    Public Declare Function SelectObject Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As IntPtr
    Public Declare Function CombineRgn Lib "gdi32.dll" (ByVal hDestRgn As IntPtr, ByVal hSrcRgn1 As IntPtr, ByVal hSrcRgn2 As IntPtr, ByVal nCombineMode As Integer) As Integer

    Public Const RGN_AND = 1
    Public Const RGN_COPY = 5
    Public Const RGN_OR = 2
    Public Const RGN_XOR = 3
    Public Const RGN_DIFF = 4
End Class
