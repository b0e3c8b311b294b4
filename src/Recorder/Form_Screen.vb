''' <summary>
''' Lets the user drag out a rectangle over Picture_01 and passes the chosen area to
''' Form_Start.xArea. xBmpB is drawn as the backdrop and xBmpA shows through inside the rectangle,
''' so both bitmaps must be set before the first drag. MouseDown arms the drag and records the
''' anchor corner. MouseMove orders the two corners and repaints. MouseUp stores the area and closes
''' the form.
''' </summary>
Public Class Form_Screen
    '변수
    Public xBmpA As Bitmap = Nothing
    Public xBmpB As Bitmap = Nothing

    Private Xa As Integer
    Private Ya As Integer

    Private Xb As Integer
    Private Yb As Integer

    Private xX As Integer
    Private xY As Integer

    Private xWidth As Integer
    Private xHeight As Integer

    Private xDraw As Boolean = False

    Private Sub Form_Screen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dispose()
    End Sub

    Private Sub Picture_01_MouseDown(sender As Object, e As MouseEventArgs) Handles Picture_01.MouseDown

        xDraw = True

        Xa = e.X
        Ya = e.Y
    End Sub

    Private Sub Picture_01_MouseMove(sender As Object, e As MouseEventArgs) Handles Picture_01.MouseMove

        If xDraw = True Then

            Xb = e.X
            Yb = e.Y

            ' The smaller coordinate becomes the origin, so dragging left or up works too: from
            ' (100,50) to (40,80) gives xX 40, xY 50, width 60, height 30.
            If Xa < Xb Then
                xX = Xa
            Else
                xX = Xb
            End If
            xWidth = Math.Abs(Xa - Xb)

            If Ya < Yb Then
                xY = Ya
            Else
                xY = Yb
            End If
            xHeight = Math.Abs(Ya - Yb)

            ' The whole frame is composed in an off-screen bitmap and copied to the picture box in
            ' one draw, so a half-drawn frame is never shown.
            Dim xImg As Bitmap = New Bitmap(Me.Width, Me.Height)
            Dim xGra As Graphics = Graphics.FromImage(xImg)

            xGra.Clear(Color.Black)

            xGra.DrawImage(xBmpB, 0, 0)
            xGra.DrawRectangle(Pens.White, xX, xY, xWidth, xHeight)
            ' The source rectangle starts one pixel inside the outline, so the white border stays
            ' visible around the part of xBmpA that is shown.
            xGra.DrawImage(xBmpA, xX + 1, xY + 1, New Rectangle(xX + 1, xY + 1, xWidth - 1, xHeight - 1), GraphicsUnit.Pixel)

            xGra.Dispose()

            Dim xGraFore As Graphics = Picture_01.CreateGraphics()

            xGraFore.DrawImage(xImg, 0, 0)

            xGraFore.Dispose()
            xImg.Dispose()
        End If
    End Sub

    Private Sub Picture_01_MouseUp(sender As Object, e As MouseEventArgs) Handles Picture_01.MouseUp

        If xDraw = True Then
            ' A press and release without a move has had no update yet, so the release point makes one.
            Picture_01_MouseMove(sender, e)

            xDraw = False

            ' The stored area is the inside of the outline, so the drag above gives X 41, Y 51,
            ' width 59, height 29.
            Form_Start.xArea.X = xX + 1
            Form_Start.xArea.Y = xY + 1
            Form_Start.xArea.Width = xWidth - 1
            Form_Start.xArea.Height = xHeight - 1

            Me.Close()
        End If
    End Sub
End Class
