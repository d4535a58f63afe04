' Derives a theme palette from one base colour. getwm5colors maps the colour's hue onto a 0 to 240
' scale and looks up an "r,g,b" string in mycolors. It parses that string with getcolorfromstring
' and stores the result in wm5color, together with the grayscale flag and huenumber; grays skip
' the lookup. applydefaultcolors fills colorcollection from a base colour using white text and
' lighter, darker and very light tones. nothemepreview draws an empty frame and falls back to dark
' gray.
Imports System.CodeDom
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Theme Creation"
    Public Function getverylight(ByVal col As Color) As Color
        Dim r As Integer = col.R
        Dim g As Integer = col.G
        Dim b As Integer = col.B
        ' Moves each channel two thirds of the way toward 255; "/" divides as floating point
        ' before the Integer assignment rounds, so 0 becomes 170 and 100 becomes 203.
        r = r + ((255 - r) / 3) * 2
        g = g + ((255 - g) / 3) * 2
        b = b + ((255 - b) / 3) * 2

        Return Color.FromArgb(r, g, b)
    End Function
    Public Function getdarkest(ByVal col As Color) As Color
        Dim r As Integer = col.R
        Dim g As Integer = col.G
        Dim b As Integer = col.B
        ' Darkens by a fixed 100 per channel, and the checks below clamp at 0, so 80 becomes 0 and
        ' 200 becomes 100.
        r = r - 100
        g = g - 100
        b = b - 100
        If r < 0 Then
            r = 0
        End If
        If g < 0 Then
            g = 0
        End If
        If b < 0 Then
            b = 0
        End If

        Return Color.FromArgb(r, g, b)
    End Function

    Public Sub getwm5colors(ByVal col As Color)
        Dim hue As Single = col.GetHue
        ' For example, a cyan hue of 180 becomes 120, which selects mycolors(120) and sets
        ' huenumber to 376.
        hue = hue / 3  'now in range from 0 to 120
        hue = hue * 2  'now in range from 0 to 240

        Dim returncolorstring As String

        ' GetHue also returns 0 for grays, so a zero hue is only treated as a colour when
        ' there is some saturation.
        If hue = 0 Then
            If col.GetSaturation > 0 Then
                returncolorstring = mycolors(hue + 1)
                grayscale = False
                huenumber = hue + 1
            Else
                grayscale = True
                wm5color = Color.FromArgb(90, 90, 90)
                ' Grays return early with a fixed mid-gray and never look up mycolors.
                huenumber = 137
                Exit Sub
            End If
        Else
            If hue < 1 And col.GetSaturation > 0 Then
                returncolorstring = mycolors(hue + 1)
                grayscale = False
                huenumber = hue + 1
            Else
                returncolorstring = mycolors(CInt(hue))
                grayscale = False
                ' Chromatic hues are stored offset by 256, which keeps them apart from the gray
                ' value 137 and the near-red value 1.
                huenumber = 256 + hue
            End If
        End If
        wm5color = getcolorfromstring(returncolorstring)
    End Sub
    Public Sub applydefaultcolors(ByVal wm5col As Color)
        Dim darkercolor As Color = getdarkercolor(wm5col)
        Dim lightercolor As Color = getLighterColor(wm5col)

        colorcollection(cols.todayscreentext) = Color.White
        colorcollection(cols.todaylines) = wm5col
        colorcollection(cols.todayhighlighteditem) = wm5col
        colorcollection(cols.todayhighlightedtext) = Color.White
        colorcollection(cols.okbutton) = lightercolor
        colorcollection(cols.bottombarhighlightedtext) = darkercolor
        colorcollection(cols.bottombartext) = Color.White
        colorcollection(cols.startmenutext) = Color.White
        colorcollection(cols.selecteditems) = wm5col
        colorcollection(cols.selecteditemstext) = Color.White
        colorcollection(cols.menutextandSMlines) = darkercolor
        colorcollection(cols.Alerttext) = Color.White
        colorcollection(cols.tapholddots) = wm5col
        colorcollection(cols.listr) = getverylight(wm5col)
        colorcollection(cols.listl) = Color.White
        colorcollection(cols.alertleft) = lightercolor
        colorcollection(cols.alertright) = wm5col
        ' This slot was already set from darkercolor above; this later assignment is the one that
        ' stays.
        colorcollection(cols.bottombarhighlightedtext) = getdarkercolor(wm5col)
        colorcollection(cols.solidtopbar) = wm5col
        colorcollection(cols.solidbottombar) = wm5col

    End Sub
    Public Function getcolorfromstring(ByVal str As String) As Color
        ' For "12,34,56" the first and last commas sit at 2 and 5, giving "12", "34" and "56". A
        ' string without a comma makes IndexOfAny return -1, and Remove then throws.
        Dim firstcom As Integer = str.IndexOfAny(",")
        Dim seccom As Integer = str.LastIndexOf(",")
        Dim frst As String = str.Remove(firstcom, str.Length - firstcom)
        Dim sec As String = str.Substring(firstcom + 1, seccom - firstcom - 1)
        Dim thrd As String = str.Substring(seccom + 1)
        Return Color.FromArgb(CInt(frst), CInt(sec), CInt(thrd))
    End Function
    Public Sub nothemepreview()
        ' The frame is drawn straight onto the control's surface, so it is not redrawn when the
        ' picture box repaints.
        Dim gx As Graphics = pbtheme.CreateGraphics
        Dim myrec As Rectangle = New Rectangle(0, 0, pbtheme.Width, 28)
        Dim p As Pen = New Pen(Color.Black)

        gx.DrawRectangle(p, myrec)
        p.Dispose()
        gx.Dispose()
        wm5color = Color.DarkGray
    End Sub
#End Region


End Class
