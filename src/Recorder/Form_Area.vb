' When the form is shown off Windows and has a Region, it opens an X display connection and looks
' up the parent of the form's window. It turns the region's scan rectangles into X rectangles,
' applies them to that parent as its shape, and then closes the connection. On Windows, or when no
' region is set, it does nothing. Closing the form disposes it.
Imports System.Runtime.InteropServices

Public Class Form_Area

    '// 기 본 설 정 //
    Private Sub Form_Area_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub Form_Area_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ' Mono's X11 forms keep Region for their painting only, so off Windows the window itself takes the
    ' region's shape through X11's shape extension, and what lies outside the region shows through.
    Private Sub Form_Area_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' With no Region there are no rectangles to apply, so the X calls are skipped.
        If Environment.OSVersion.Platform = PlatformID.Win32NT OrElse Region Is Nothing Then Exit Sub
        Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim Root, Parent, Children As IntPtr
        Dim Count As Integer
        ' The shape goes on the Parent returned here, not on Handle; the Children list is not
        ' used, so it is freed at once.
        XQueryTree(Display, Handle, Root, Parent, Children, Count)
        XFree(Children)
        ' An identity matrix leaves the scans in form coordinates. A scan at 10,20 sized 100x50
        ' becomes X=10, Y=20, Width=100, Height=50; CShort and CUShort throw if a value falls
        ' outside 16 bits.
        Dim Shape() As XRectangle = Region.GetRegionScans(New Drawing2D.Matrix).Select(Function(Scan) New XRectangle With {.X = CShort(Scan.X), .Y = CShort(Scan.Y), .Width = CUShort(Scan.Width), .Height = CUShort(Scan.Height)}).ToArray
        XShapeCombineRectangles(Display, Parent, 0, 0, 0, Shape, Shape.Length, 0, 0)
        XCloseDisplay(Display)
    End Sub

    ''' <summary>
    ''' The field order and the 16-bit sizes must stay as they are, because the array is marshalled
    ''' field by field to libXext.
    ''' </summary>
    Private Structure XRectangle
        Public X, Y As Short
        Public Width, Height As UShort
    End Structure

    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal Name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XQueryTree(ByVal Display As IntPtr, ByVal Window As IntPtr, ByRef Root As IntPtr, ByRef Parent As IntPtr, ByRef Children As IntPtr, ByRef Count As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFree(ByVal Data As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ByVal Display As IntPtr) As Integer
    End Function
    <DllImport("libXext.so.6")> Private Shared Sub XShapeCombineRectangles(ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Kind As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Rectangles() As XRectangle, ByVal Count As Integer, ByVal Operation As Integer, ByVal Ordering As Integer)
    End Sub
End Class
