' Defines the main form's constructor, its disposal, and the controls and state fields that its
' other methods share. Construction initialises the fields with initializers first, which creates
' a fresh randomly named folder under the temp path, and then InitializeComponent builds the
' controls. Dispose releases the designer's component container before the base form cleans up.
' Most state fields start empty or zero. They include counts, offsets, string arrays, a file
' stream and a binary reader, so methods that read data must fill them before others use them.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports Microsoft.Win32
Imports System.text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In VB, instance field initializers such as datapath, todayfont and mycolors run before this
    ''' body, so they already exist when InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The disposing flag is true only for an explicit Dispose call. Only then are managed
    ''' components released, because on the finalizer path those objects may already be finalized.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing when the designer registered no component that
        ' needs it, so the check avoids a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run in every case so the form's window handle and child controls are
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach handlers with Handles clauses. Assigning a new control to one
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents wm6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbp As System.Windows.Forms.RadioButton
    Friend WithEvents rbl As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rbwm5 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    ''' <summary>
    ''' Setting and reading its SelectedPath lets a chosen folder be shared with the lastbrowsed
    ''' field.
    ''' </summary>
    Friend WithEvents fb1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lbcopied As System.Windows.Forms.Label
    Friend WithEvents tbthemecount As System.Windows.Forms.Label
    Friend WithEvents lbunsupported As System.Windows.Forms.Label
    Friend WithEvents txthemename As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Dim wm5color As Color
    Dim todayimage As Image
    Dim colorsloaded As Boolean
    ''' <summary>
    ''' This is a Microsoft.VisualBasic Collection, so its indexes start at 1, unlike the zero-based
    ''' arrays below.
    ''' </summary>
    Dim mycolors As New Collection
    Dim drawn As Boolean
    ''' <summary>
    ''' A VB array bound of 19 gives 20 elements, indexed 0 through 19.
    ''' </summary>
    Dim colorcollection(19) As Color
    ''' <summary>
    ''' This runs once for each form instance. It creates a new directory whose name comes from
    ''' GetRandomFileName inside the user's temp folder and stores its full path, even if the path
    ''' is never used.
    ''' </summary>
    Dim datapath As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
    ''' <summary>
    ''' The ! suffix makes 8.25 a Single literal in points. The Font holds a GDI resource for as
    ''' long as the form keeps it.
    ''' </summary>
    Dim todayfont As New Font("Tahoma", 8.25!)
    Dim lastbrowsed As String
    Dim topbar As Rectangle
    Dim bottombar As Rectangle
    Dim currentthemetype As themetype
    Dim createpath As String
    Dim CABBUILD As String
    Dim filestore As String
    Dim formloaded As Boolean
    Dim loadingthemes As Boolean
    Dim currentos As osmode
    Dim currentview As viewmode
    Dim deviceshowing As Boolean
    Dim deviceerror As Boolean
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbsquare As System.Windows.Forms.RadioButton
    Friend WithEvents pnthemes As System.Windows.Forms.Panel
    Friend WithEvents listpc As System.Windows.Forms.CheckedListBox
    Friend WithEvents rb6point5 As System.Windows.Forms.RadioButton
    Friend WithEvents pbtheme As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnview As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsdefault As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsopen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsconnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdevice As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsoptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdownload As System.Windows.Forms.ToolStripButton
    Friend WithEvents btncopy As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetActiveThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteCheckedThemesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chsetblackbars As System.Windows.Forms.CheckBox
    Friend WithEvents CopyAllCheckedThemesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SellectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncheckAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tsshowing As System.Windows.Forms.Label
    Friend WithEvents chset As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownloadThemesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbthemetype As System.Windows.Forms.Label

    ''' <summary>
    ''' Long is 64-bit, so byte totals above 2 GB fit here without overflow.
    ''' </summary>
    Dim devicememory As Long
    Dim themesize As Long
    Dim devwidth As Integer
    Dim devheight As Integer
    Dim huenumber As Integer
    Dim gradienttop As Boolean
    Dim gradientbottom As Boolean
    ''' <summary>
    ''' This stream and the byte array below stay Nothing until a method opens or fills them, so any
    ''' reader must check them or run after the code that sets them.
    ''' </summary>
    Dim themefilestream As FileStream
    Dim themetotalbytes() As Byte
    Dim themeimages() As String
    Dim regkeys() As String
    Dim regvalues() As Object
    Dim themehives() As String
    Dim themestrings() As String
    Dim dirstrings() As String
    ''' <summary>
    ''' The counts are Short, with a maximum of 32767, while the matching offsets below are Integer.
    ''' Assigning a count above 32767 throws OverflowException.
    ''' </summary>
    Dim stringcount As Short
    Dim dircount As Short
    Dim filecount As Short
    Dim hivecount As Short
    Dim keycount As Short
    Dim linkcount As Short
    ''' <summary>
    ''' Each offset pairs with the count of the same prefix, for example stringoffset with
    ''' stringcount and diroffset with dircount.
    ''' </summary>
    Dim stringoffset As Integer
    Dim diroffset As Integer
    Dim filesoffset As Integer
    Dim hivesoffset As Integer
    Dim keysoffset As Integer
    Dim linksoffset As Integer
    ''' <summary>
    ''' BinaryReader reads integers in little-endian order. Reading past the end of its stream
    ''' throws EndOfStreamException.
    ''' </summary>
    Dim themereader As System.IO.BinaryReader
    ''' <summary>
    ''' Both are Short, so an offset or length above 32767 cannot be stored in them.
    ''' </summary>
    Dim appnameoffset As Short
    Dim appnamelength As Short
    Dim grayscale As Boolean

End Class
