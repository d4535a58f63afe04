' Loads a compiled theme file, copied to msc.temp in the data folder, into the form's shared
' tables and colour slots, alongside some form event handlers and bitmap and colour helpers.
' getthemevalues opens the stream and calls readheader, which puts the section counts and offsets
' into shared fields. getstrings, getdirectories, getreghives, readthemefiles and readregkeys then
' each seek to their own offset and fill arrays sized from those counts. Directory and hive names
' are built from indexes into themestrings, so strings must be read first. extractcolors later
' reads regkeys and regvalues through getregval and getregnumber to pick a base colour and
' override single slots of colorcollection.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Permissions
Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' clearimage runs first. Then every file in the data folder except EXTRACT.EXE, matched
    ''' case-insensitively through UCase, has its attributes removed and is deleted, and the folder
    ''' itself is removed last.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        clearimage()

        Dim DirInfo As New DirectoryInfo(datapath)
        Dim file As FileInfo
        For Each file In DirInfo.GetFiles()
            If UCase(file.Name) = "EXTRACT.EXE" Then Continue For
            removeatts(file.FullName)
            deletefile(file.FullName)
        Next

        ' Any failure of the recursive delete, such as a file still in use, is swallowed so that
        ' closing the form does not raise.
        Try
            Directory.Delete(datapath, True)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Process.Start hands the address to the shell, which opens it with the default handler for
    ''' web addresses.
    ''' </summary>
    Private Sub llsite_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("www.theme-maker.example")
    End Sub

    ''' <summary>
    ''' Only the newly checked button redraws: selectmobiletheme is used when deviceshowing is True,
    ''' else selecttheme.
    ''' </summary>
    Private Sub rbwm5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbwm5.CheckedChanged
        If rbwm5.Checked Then
            currentos = osmode.wm5
            If deviceshowing = False Then
                selecttheme()
            Else
                selectmobiletheme()
            End If
        End If

        ' This runs on both check and uncheck. The black-bars box shows only outside 6.5 mode,
        ' with chset checked and at least one item in listpc, and it is hidden again as soon as
        ' any of these fails.
        If Not currentos = osmode.wm6_5 AndAlso chset.Checked = True AndAlso listpc.Items.Count > 0 Then
            chsetblackbars.Visible = True
        Else
            chsetblackbars.Visible = False
        End If


    End Sub

    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        Button1.FlatStyle = FlatStyle.Flat
    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        Button1.FlatStyle = FlatStyle.Standard
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Process.Start("www.theme-maker.example/themes.htm")
    End Sub

    ''' <summary>
    ''' Builds a reflection of bmp: a copy darkened by a black overlay with alpha 190, flipped
    ''' upside down, cut to its top half, then faded by a vertical gradient from transparent at the
    ''' top to black at the bottom. The input is left alone and the caller owns the returned bitmap.
    ''' </summary>
    Public Function turned(ByVal bmp As Bitmap) As Bitmap

        Dim myturnedbmp As New Bitmap(bmp)
        Dim gg As Graphics = Graphics.FromImage(myturnedbmp)

        Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Dim shade As New SolidBrush(Color.FromArgb(190, 0, 0, 0))
        gg.FillRectangle(shade, rect)
        shade.Dispose()
        gg.Dispose()
        ' Rotate180FlipX equals a vertical flip, so the original bottom rows end up on top and
        ' form the half that survives cropping.
        myturnedbmp.RotateFlip(RotateFlipType.Rotate180FlipX)

        ' CInt rounds halves to even, so a 101-pixel-high image gives 50.5 and a result 50 pixels
        ' high.
        Dim newbmp As New Bitmap(myturnedbmp.Width, CInt(myturnedbmp.Height / 2))
        gg = Graphics.FromImage(newbmp)

        ' Drawing at 0,0 onto the shorter bitmap keeps only the top half of the flipped copy.
        gg.DrawImage(myturnedbmp, 0, 0)

        rect = New Rectangle(0, 0, bmp.Width, myturnedbmp.Height / 2)
        Dim b As New LinearGradientBrush(rect, Color.Transparent, Color.Black, LinearGradientMode.Vertical)
        gg.FillRectangle(b, rect)
        b.Dispose()


        myturnedbmp.Dispose()
        gg.Dispose()


        Return newbmp

    End Function


    ''' <summary>
    ''' Moves each channel a quarter of the way toward 255, since ((255 - r) / 8) * 2 is (255 - r) /
    ''' 4. For example r = 55 gives 55 + 50 = 105, and r = 0 gives 64 after rounding 63.75. Alpha is
    ''' dropped, so the result is opaque.
    ''' </summary>
    Public Function getLighterColor(ByVal col As Color) As Color

        Dim r As Integer = col.R
        Dim g As Integer = col.G
        Dim b As Integer = col.B


        r += CInt(((255 - r) / 8) * 2)
        g += CInt(((255 - g) / 8) * 2)
        b += CInt(((255 - b) / 8) * 2)

        Return Color.FromArgb(r, g, b)

    End Function

    ''' <summary>
    ''' Subtracts 5 from each channel and clamps at 0, so 3,100,255 becomes 0,95,250. The result is
    ''' opaque.
    ''' </summary>
    Public Function getjustdarker(ByVal col As Color) As Color

        Dim r As Integer = col.R
        Dim g As Integer = col.G
        Dim b As Integer = col.B

        r -= 5
        g -= 5
        b -= 5

        If r < 0 Then r = 0
        If g < 0 Then g = 0
        If b < 0 Then b = 0

        Return Color.FromArgb(r, g, b)

    End Function

    ''' <summary>
    ''' The formula reduces to 3r - 510. Any channel at or below 170 clamps to 0, 200 becomes 90 and
    ''' 255 stays 255, so the result can never exceed 255.
    ''' </summary>
    Public Function getdarkercolor(ByVal col As Color) As Color


        Dim r As Integer = col.R
        Dim g As Integer = col.G
        Dim b As Integer = col.B

        r = CInt(r - ((255 - r) / 10) * 20)
        g = CInt(g - ((255 - g) / 10) * 20)
        b = CInt(b - ((255 - b) / 10) * 20)

        If r < 0 Then r = 0
        If g < 0 Then g = 0
        If b < 0 Then b = 0


        Return Color.FromArgb(r, g, b)
    End Function

    ''' <summary>
    ''' Each file record is 12 bytes of fixed fields (Int16 number, Int16 directory pointer, Int16
    ''' attributes, Int32 size, Int16 name length) followed by the name. The fields not kept are
    ''' still read so that the stream lands on the next record.
    ''' </summary>
    Public Sub readthemefiles()

        themefilestream.Position = filesoffset

        For I = 1 To filecount

            Dim filenumber As Short = themereader.ReadInt16
            Dim pointertofiledirectory As Short = themereader.ReadInt16
            Dim attributes As Short = themereader.ReadInt16
            Dim filesize As Int32 = themereader.ReadInt32
            Dim lenoffilename As Short = themereader.ReadInt16
            Dim myfileinbytes() As Byte = themereader.ReadBytes(lenoffilename)

            Dim myname As String = bytetostring(myfileinbytes)
            ' Records whose number falls outside themeimages are skipped instead of throwing.
            ' Because the array has filecount + 1 slots, numbers 0 to filecount fit.
            If filenumber >= 0 AndAlso filenumber < themeimages.Length Then
                themeimages(filenumber) = myname
            End If

        Next

    End Sub
   
    ''' <summary>
    ''' VB sizes the array by upper bound, so it holds bytelength + 1 bytes. bytetostring strips the
    ''' extra zero byte and any null padding, and TrimEnd then drops trailing whitespace. Any
    ''' exception makes the function return Nothing. themefilestream must be open when this is
    ''' called.
    ''' </summary>
    Public Function readbytesSTRINGfromfile(ByVal byteoffset As Integer, ByVal bytelength As Integer) As String
        Try
            Dim bytearray(bytelength) As Byte
            themefilestream.Position = byteoffset
            themefilestream.Read(bytearray, 0, bytelength)
            Return bytetostring(bytearray).TrimEnd

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Finds the first regkeys entry equal to nam and turns its value into a Color. An array
    ''' supplies red, green and blue from its first three elements and gives an opaque colour;
    ''' anything else goes to Color.FromArgb as one ARGB integer. Returns Nothing when the key is
    ''' absent or the array has fewer than 3 elements.
    ''' </summary>
    Public Function getregval(ByVal nam As String)

        Dim myval As Object
        For I = 0 To regkeys.Length - 1
            If regkeys(I) = nam Then
                If IsArray(regvalues(I)) Then
                    Dim values As Array = regvalues(I)
                    If values.Length < 3 Then Return Nothing
                    Dim red As Integer = values(0)
                    Dim green As Integer = values(1)
                    Dim blue As Integer = values(2)
                    myval = Color.FromArgb(red, green, blue)
                Else
                    myval = Color.FromArgb(regvalues(I))

                End If
                Return myval
            End If

        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' Reads the first four bytes of the first matching array value as an Int32 through
    ''' BitConverter; on a little-endian host the bytes 10 27 00 00 (hex) give 10000. An array that
    ''' is too short lets the loop go on searching, and a missing key or a non-array value yields
    ''' Nothing.
    ''' </summary>
    Public Function getregnumber(ByVal nam As String)


        For I = 0 To regkeys.Length - 1

            If regkeys(I) = nam Then
                If IsArray(regvalues(I)) Then
                    Dim bytes() As Byte = regvalues(I)
                    If bytes.Length >= 4 Then
                        Return BitConverter.ToInt32(bytes, 0)
                    End If
                End If
            End If

        Next

        Return Nothing

    End Function




    ''' <summary>
    ''' Picks a base colour into wm5color and huenumber and fills colorcollection from it through
    ''' applydefaultcolors. It then overrides single slots with colours stored in the theme's keys
    ''' and finally sets colorsloaded. The overrides must come after applydefaultcolors, or the
    ''' defaults would overwrite them.
    ''' </summary>
    Public Sub extractcolors()

        ' The black-bars option takes precedence over anything in the theme, but only outside 6.5
        ' mode.
        If chsetblackbars.Checked AndAlso Not currentos = osmode.wm6_5 Then
            huenumber = 160
            wm5color = Color.FromArgb(40, 40, 40)

        ElseIf Not getregnumber("BaseHue") = Nothing Then
            Dim mycolornumber As Int64 = getregnumber("BaseHue")
            ' Hue numbers up to 225 are treated as grayscale, with a fixed hue of 137 and a
            ' 40,40,40 base. Larger numbers are looked up in mycolors, and the resulting text is
            ' turned into the base colour by getcolorfromstring.
            If mycolornumber <= 225 Then
                grayscale = True
                huenumber = 137
                wm5color = Color.FromArgb(40, 40, 40)
            Else
                grayscale = False
                Dim schemename As String = mycolors.Item(mycolornumber).ToString
                wm5color = getcolorfromstring(schemename)
                huenumber = CInt(mycolornumber)
            End If
        Else
            ' Without a BaseHue entry, the base colour comes from key "5" through getwm5colors.
            getwm5colors(getregval("5"))
        End If

        applydefaultcolors(wm5color)
        ' Each numbered key overrides one slot. Each test and assignment repeats the linear
        ' search, so every present key is looked up twice.
        If Not getregval("4") = Nothing Then colorcollection(cols.todayscreentext) = getregval("4")
        If Not getregval("39") = Nothing Then colorcollection(cols.startmenutext) = getregval("39")
        ' Whatever this stores in solidtopbar is replaced by the title block further down.
        If Not getregval("7") = Nothing Then colorcollection(cols.solidtopbar) = getregval("7")
        If Not getregval("40") = Nothing Then colorcollection(cols.tapholddots) = getregval("40")
        If Not getregval("6") = Nothing Then colorcollection(cols.todaylines) = getregval("6")
        If Not getregval("34") = Nothing Then colorcollection(cols.todayhighlighteditem) = getregval("34")
        If Not getregval("35") = Nothing Then colorcollection(cols.todayhighlightedtext) = getregval("35")
        If Not getregval("13") = Nothing Then colorcollection(cols.alertleft) = getregval("13")
        If Not getregval("14") = Nothing Then colorcollection(cols.alertright) = getregval("14")
        If Not getregval("27") = Nothing Then colorcollection(cols.Alerttext) = getregval("27")
        If Not getregval("15") = Nothing Then colorcollection(cols.listl) = getregval("15")
        If Not getregval("16") = Nothing Then colorcollection(cols.listr) = getregval("16")

        Dim usesdefaults As Boolean = True


        If Not getregval("Color_CommandBarText") = Nothing Then
            colorcollection(cols.bottombartext) = getregval("Color_CommandBarText")
            usesdefaults = False
        End If


        If Not getregval("Color_CommandBarText_Highlight") = Nothing Then
            colorcollection(cols.bottombarhighlightedtext) = getregval("Color_CommandBarText_Highlight")
            usesdefaults = False
        End If

        If Not getregval("Color_SoftKeyFlat") = Nothing Then
            gradientbottom = False
            colorcollection(cols.solidbottombar) = getregval("Color_SoftKeyFlat")
            ' When both keys exist the Center key wins for solidbottombar, whereas for solidtopbar
            ' below the plain Color_TitleFlat key wins.
            If Not getregval("Color_SoftKeyFlatCenter") = Nothing Then colorcollection(cols.solidbottombar) = getregval("Color_SoftKeyFlatCenter")
            usesdefaults = False
        Else
            ' Without a flat key the slot takes the base colour and the gradient flag is set, so
            ' solidtopbar and solidbottombar are assigned on every call.
            colorcollection(cols.solidbottombar) = wm5color
            gradientbottom = True
        End If

        ' Either title key turns off the top gradient. When only Color_TitleFlat exists, the first
        ' assignment stores Nothing and the next line replaces it.
        If Not getregval("Color_TitleFlatCenter") = Nothing OrElse Not getregval("Color_TitleFlat") = Nothing Then
            gradienttop = False
            colorcollection(cols.solidtopbar) = getregval("Color_TitleFlatCenter")
            If Not getregval("Color_TitleFlat") = Nothing Then colorcollection(cols.solidtopbar) = getregval("Color_TitleFlat")
            usesdefaults = False
        Else
            colorcollection(cols.solidtopbar) = wm5color
            gradienttop = True
        End If

        If Not getregval("Color_Highlight") = Nothing Then
            colorcollection(cols.selecteditems) = getregval("Color_Highlight")
            usesdefaults = False
        End If

        If Not getregval("Color_HighlightText") = Nothing Then
            colorcollection(cols.selecteditemstext) = getregval("Color_HighlightText")
            usesdefaults = False
        End If

        If Not getregval("Color_MenuText") = Nothing Then
            colorcollection(cols.menutextandSMlines) = getregval("Color_MenuText")
            usesdefaults = False
        End If

        If Not getregval("Color_TitleFlatDoneBtn") = Nothing Then
            colorcollection(cols.okbutton) = getregval("Color_TitleFlatDoneBtn")
            usesdefaults = False
        End If

        colorsloaded = True

    End Sub

    ''' <summary>
    ''' Each key record holds an Int16 key index, an Int16 parent index, an Int16 flag and four type
    ''' bytes. These are followed by an Int16 block length and a block holding a null-terminated
    ''' name and then the value bytes.
    ''' </summary>
    Public Sub readregkeys()

        ' regflag is declared outside the loop, so a record whose type bytes match none of the
        ' four patterns keeps the previous record's type.
        Dim regflag As regflagtype

        ' Any exception silently stops reading the remaining records, and the entries stored so
        ' far stay in place.
        Try

            themefilestream.Position = keysoffset

            For I = 1 To keycount

                Dim regkeyindex As Short = themereader.ReadInt16
                Dim parentkeyindex As Short = themereader.ReadInt16

                Dim regflagnum As Short = themereader.ReadInt16

                Dim regBytes() As Byte = themereader.ReadBytes(4)
                ' Bytes 0 and 2 pick the type: 0/0 is a single string, 1/1 a DWORD, 0/1 a string
                ' array and 1/0 binary. Bytes 1 and 3 are not looked at.
                If regBytes(0) = 0 And regBytes(2) = 0 Then
                    regflag = regflagtype.singlestring
                End If
                If regBytes(0) = 1 And regBytes(2) = 1 Then
                    regflag = regflagtype.dwordinteger
                End If
                If regBytes(0) = 0 And regBytes(2) = 1 Then
                    regflag = regflagtype.stringarray
                End If
                If regBytes(0) = 1 And regBytes(2) = 0 Then
                    regflag = regflagtype.binary
                End If

                Dim valuelength As Short = themereader.ReadInt16
                Dim valueinbytes() As Byte = themereader.ReadBytes(valuelength)

                ' This is the position of the name's terminator. When the block holds no zero byte
                ' it is -1, the name stays empty and the whole block becomes the value.
                Dim endofstringindex As Integer = Array.IndexOf(Of Byte)(valueinbytes, 0)


                Dim keyname As New StringBuilder
                Dim valuefound As Object = Nothing
                Dim intbytecount As Integer = 0

                For Each mybyte As Byte In valueinbytes
                    If intbytecount < endofstringindex Then
                        keyname.Append(Convert.ToChar(mybyte))
                    End If
                    intbytecount += 1
                Next

                Dim mykeyname As String = keyname.ToString

                ' Steps the stream back from the end of the block to just past the terminator. For
                ' a 10-byte block holding "Abc" with its null at index 3, it moves back 6 bytes,
                ' and those 6 bytes become the value.
                Dim locationtoretrievedata As Integer = themefilestream.Position - (valuelength - (endofstringindex + 1))

                themefilestream.Position = locationtoretrievedata
                ' Only single strings become text. The other three types stay as raw byte arrays,
                ' which getregval, getregnumber, themeusesstartimage and themeisvga read directly.
                Select Case regflag
                    Case regflagtype.binary
                        valuefound = themereader.ReadBytes(valuelength - (endofstringindex + 1))
                    Case regflagtype.dwordinteger
                        valuefound = themereader.ReadBytes(valuelength - (endofstringindex + 1))
                    Case regflagtype.singlestring
                        valuefound = bytetostring(themereader.ReadBytes(valuelength - (endofstringindex + 1)))
                    Case regflagtype.stringarray
                        valuefound = themereader.ReadBytes(valuelength - (endofstringindex + 1))
                End Select

                ' Entries are stored at the index the record names, not in file order, and records
                ' with out-of-range indexes are dropped.
                If regkeyindex >= 0 AndAlso regkeyindex < regkeys.Length AndAlso regkeyindex < regvalues.Length Then
                    regkeys(regkeyindex) = mykeyname
                    regvalues(regkeyindex) = valuefound
                End If

            Next

        Catch ex As Exception


        End Try


    End Sub

    ''' <summary>
    ''' Maps each byte to the character with the same code, one character per byte, then strips
    ''' leading and trailing null characters but keeps inner ones.
    ''' </summary>
    Public Function bytetostring(ByVal ba() As Byte) As String
        Dim strbu As New StringBuilder
        For Each mbyte In ba
            strbu.Append(Convert.ToChar(mbyte))
        Next
        Return strbu.ToString().Trim(vbNullChar)
    End Function

    ''' <summary>
    ''' Reads the fixed header from the current position, which getthemevalues sets to 0. It
    ''' consists of a 4-byte signature, eleven Int32 fields, six Int16 section counts, six Int32
    ''' section offsets and eight Int16 fields, 100 bytes in all. Only the counts, the offsets and
    ''' the application name location are kept in shared fields; the rest are read just to advance
    ''' the stream.
    ''' </summary>
    Public Sub readheader()


        Dim filesignature() As Byte = themereader.ReadBytes(4)

        Dim themefilename As String = bytetostring(filesignature)
        Dim versionnumber As Int32 = themereader.ReadInt32

        Dim totalfilesize As Int32 = themereader.ReadInt32
        Dim offsettoproperties As Int32 = themereader.ReadInt32
        Dim unknownvalue1 As Int32 = themereader.ReadInt32
        Dim unknownvalue2 As Int32 = themereader.ReadInt32


        Dim propertiesspacelength As Int32 = themereader.ReadInt32
        Dim usedpropertiesspace As Int32 = themereader.ReadInt32
        Dim availablepropertiesspace As Int32 = themereader.ReadInt32

        'theme data properties
        Dim themeusedbytes As Int32 = themereader.ReadInt32
        Dim guidinbytes As Int32 = themereader.ReadInt32
        Dim themenameinbytes As Int32 = themereader.ReadInt32

        ' These reads must follow the file layout in order. Each count later sizes an array and
        ' bounds a reading loop.
        stringcount = themereader.ReadInt16
        dircount = themereader.ReadInt16
        filecount = themereader.ReadInt16
        hivecount = themereader.ReadInt16
        keycount = themereader.ReadInt16
        linkcount = themereader.ReadInt16

        stringoffset = themereader.ReadInt32
        diroffset = themereader.ReadInt32
        filesoffset = themereader.ReadInt32
        hivesoffset = themereader.ReadInt32
        keysoffset = themereader.ReadInt32
        linksoffset = themereader.ReadInt32

        appnameoffset = themereader.ReadInt16
        appnamelength = themereader.ReadInt16

        Dim defaultstringindex As Short = themereader.ReadInt16
        Dim defaultstringlength As Short = themereader.ReadInt16


        Dim previewimageindex As Short = themereader.ReadInt16
        Dim previewimagebytelength As Short = themereader.ReadInt16

        Dim displayedtext As Int32 = themereader.ReadInt16
        Dim lenofthemeinbytes As Int32 = themereader.ReadInt16

    End Sub

   

    ''' <summary>
    ''' Maps a whole token to a device folder. The code must match exactly, so an unknown token or
    ''' text such as "%CE1%\Sub" returns an empty string.
    ''' </summary>
    Public Function getshortcutstring(ByVal code As String) As String

        Select Case code
            Case "%CE1%"
                Return "\Program Files"
            Case "%CE2%"
                Return "\Windows"
            Case "%CE3%"
                Return "\Windows\Desktop"
            Case "%CE4%"
                Return "\Windows\StartUp"
            Case "%CE5%"
                Return "\My Documents"
            Case "%CE6%"
                Return "\Program Files\Accessories"
            Case "%CE7%"
                Return "\Program Files\Communications"
            Case "%CE8%"
                Return "\Program Files\Games"
            Case "%CE9%"
                Return "\Program Files\Pocket Outlook"
            Case "%CE10%"
                Return "\Program Files\Office"
            Case "%CE11%"
                Return "\Windows\Programs"
            Case "%CE12%"
                Return "\Windows\Programs\Accessories"
            Case "%CE13%"
                Return "\Windows\Programs\Communications"
            Case "%CE14%"
                Return "\Windows\Programs\Games"
            Case "%CE15%"
                Return "\Windows\Fonts"
            Case "%CE16%"
                Return "\Windows\Recent"
            Case "%CE17%"
                Return "\Windows\Favorites"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Opens datapath\msc.temp read-only, reads the header, sizes the tables, then runs the section
    ''' readers. Strings come before directories and hives because those two index into
    ''' themestrings.
    ''' </summary>
    Public Sub getthemevalues()
        Dim defaultmscpath As String = datapath & "\msc.temp"

        themefilestream = New FileStream(defaultmscpath, FileMode.Open, FileAccess.Read)
        Try
            themefilestream.Position = 0
            ReDim themetotalbytes(themefilestream.Length)
            themereader = New BinaryReader(themefilestream)
            readheader()
            themefilestream.Read(themetotalbytes, 0, themefilestream.Length)

            ' ReDim takes an upper bound, so each array gets count + 1 elements and the 1-based
            ' loops can write index count. themeimages, regkeys and regvalues are instead indexed
            ' by each record's own number.
            ReDim dirstrings(dircount)
            ReDim themeimages(filecount)
            ReDim regkeys(keycount)
            ReDim regvalues(keycount)
            ReDim themehives(hivecount)
            ReDim themestrings(stringcount)

            Dim themeapplicationname As String = readbytesSTRINGfromfile(appnameoffset, appnamelength)
            getstrings()
            getdirectories()
            getreghives()
            readthemefiles()
            readregkeys()

        Finally
            ' The stream is closed even when a reader throws, and the exception still reaches the
            ' caller.
            themefilestream.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Returns True when the first UseStartImage entry with at least one byte has a nonzero first
    ''' byte. Returns False otherwise, including when the key is absent.
    ''' </summary>
    Public Function themeusesstartimage() As Boolean

        For I = 0 To regkeys.Length - 1
            If regkeys(I) = "UseStartImage" Then
                If IsArray(regvalues(I)) Then
                    Dim bytes() As Byte = regvalues(I)
                    If bytes.Length >= 1 Then
                        Return BitConverter.ToBoolean(bytes, 0)
                    End If
                End If
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns True only when a DPI entry's first two bytes read as the Int16 value 192. Other
    ''' values or a missing key give False.
    ''' </summary>
    Public Function themeisvga() As Boolean

        For I = 0 To regkeys.Length - 1
            If regkeys(I) = "DPI" Then
                If IsArray(regvalues(I)) Then
                    Dim bytes() As Byte = regvalues(I)
                    If bytes.Length >= 2 Then
                        If BitConverter.ToInt16(bytes, 0) = 192 Then Return True
                    End If
                End If
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Strings are stored by loop position starting at 1, not by the stringnumber field, so
    ''' themestrings(0) stays Nothing.
    ''' </summary>
    Public Sub getstrings()

        themefilestream.Position = stringoffset
        For I = 1 To stringcount

            Dim stringnumber As Short = themereader.ReadInt16
            Dim lenofnextstring As Short = themereader.ReadInt16

            Dim bytes() As Byte = themereader.ReadBytes(lenofnextstring)
            Dim myname As String = bytetostring(bytes)
            myname = myname.Trim
            themestrings(I) = myname

        Next

    End Sub

    ''' <summary>
    ''' Each directory record lists one-byte string indexes, which are joined with no separator.
    ''' Indexes beyond themestrings are skipped, and index 0 adds nothing because VB concatenates
    ''' Nothing as an empty string.
    ''' </summary>
    Public Sub getdirectories()

        themefilestream.Position = (diroffset)
        For I = 1 To dircount

            Dim myname As String
            Dim directorynumber As Short = themereader.ReadInt16
            Dim lenofdirnumbers As Short = themereader.ReadInt16
            Dim diroffsets() As Byte = themereader.ReadBytes(lenofdirnumbers)

            myname = ""
            For Each mybyte In diroffsets
                If mybyte < themestrings.Length Then
                    myname += themestrings(mybyte)
                End If
            Next


            myname = myname.Trim

            ' A leading percent sign marks a folder token, which getshortcutstring replaces as a
            ' whole.
            If myname.StartsWith("%") Then
                myname = getshortcutstring(myname)
            End If
            dirstrings(I) = myname

        Next

    End Sub

    ''' <summary>
    ''' Hive names prefix each string index with a backslash and skip index 0. So indexes 3 and 7,
    ''' pointing at "Software" and "Theme", give "\Software\Theme". The parent index and root offset
    ''' fields are read only so that the stream lands on the next field.
    ''' </summary>
    Public Sub getreghives()

        themefilestream.Position = (hivesoffset)
        For I = 1 To hivecount

            Dim myname As String
            Dim hiveindexnumber As Short = themereader.ReadInt16
            Dim parenthiveindexnumber As Short = themereader.ReadInt16
            Dim lenofroottextoffset As Short = themereader.ReadInt16
            Dim lenofhivenumbers As Short = themereader.ReadInt16
            Dim hiveoffsets() As Byte = themereader.ReadBytes(lenofhivenumbers)

            myname = ""
            For Each mybyte In hiveoffsets
                If Not mybyte = 0 AndAlso mybyte < themestrings.Length Then
                    myname += "\" & themestrings(mybyte)
                End If
            Next


            myname = myname.Trim
            themehives(I) = myname

        Next

    End Sub

    ''' <summary>
    ''' As with rbwm5, only the newly checked button sets currentview and redraws, using whichever
    ''' renderer deviceshowing selects.
    ''' </summary>
    Private Sub rbsquare_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbsquare.CheckedChanged
        If rbsquare.Checked Then
            currentview = viewmode.square
            If deviceshowing = False Then
                selecttheme()
            Else
                selectmobiletheme()
            End If
        End If
    End Sub

End Class
