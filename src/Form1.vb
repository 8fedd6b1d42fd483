' Main form of a Windows CE browser, holding shared state rather than logic. Paths to the history
' and favorites XML and XSD files are built next to the executable, and ConfirmFiles checks that
' the history pair exists before the form is used. The constructor reads the assembly version into
' ReleaseVersion, shows the splash form, then builds the controls. Ten extra browser controls, a
' tree view and grids share the screen, and HideAllHTMLViewers clears it. Battery and power-line
' constants go with the coredll power-status imports.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.MessageBox
Imports System.ComponentModel
Imports Microsoft.WindowsCE.Forms
Imports System.Xml
Imports OpenNETCF.Data
Imports OpenNETCF.Drawing
Imports OpenNETCF.Drawing.Imaging
Imports System.Threading
Imports Microsoft.Win32
Imports OpenNETCF.Net
Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.Windows.Forms.WebBrowser
Imports System.Runtime.InteropServices
Imports OpenNETCF
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ' Main Forms
    ' Menu for Navigation
    Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    ' Variables for History
    Public xmlfilename As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) + "\history.xml"
    ''' <summary>
    ''' Each path is the folder of the assembly's first module plus a file name, so a module at
    ''' \Program Files\App\App.exe gives \Program Files\App\history.xsd. The files must sit beside
    ''' the executable, not in the working directory.
    ''' </summary>
    Public xsdfilename As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) + "\history.xsd"
    ' Variables for Favorites
    Public xmlfavorites As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) + "\favorites.xml"
    ''' <summary>
    ''' The favorites pair is built the same way, but ConfirmFiles does not check these two files.
    ''' </summary>
    Public xsdfavorites As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) + "\favorites.xsd"

    Private historyDS As DataSet
    Private favoritesDS As DataSet
    Public sw As wait

    ' The current amount of views due to a child hitting a target="_blank"
    Private htmlsession As Integer
    Public lang As String
    Public checkforupdate As Boolean = False

    Public commonwidth As Integer
    Public commonheight As Integer
    Public hwnd As Long


    Public currentURL As String

    ' Splash Screen

    Private splash As New SplashForm
    ' Release Version of pBrowse
    Public major As Integer
    Public minor As Integer
    Public build As Integer
    Private asm As System.Reflection.Assembly
    Public net As Atomic.CF.Network
    Private inv As Atomic.CF.Utils.Invoker
    Private UICallback As Atomic.CF.Utils.UIUpdate
    Public ReleaseVersion As String

    ' Progress Bar
    Friend WithEvents pbarBackup As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents WebBrowser1 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private event_count As Integer
    ''' <summary>
    ''' Ten more browser controls besides WebBrowser1; HideAllHTMLViewers hides them together with
    ''' TreeView1, so a new viewer must be added there too.
    ''' </summary>
    Friend WithEvents HtmlViewer1 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer2 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer3 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer4 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer5 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer6 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer7 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer8 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer9 As OpenNETCF.Windows.Forms.WebBrowser
    Friend WithEvents HtmlViewer10 As OpenNETCF.Windows.Forms.WebBrowser
    Private statesDS As DataSet
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents webaddresstext As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dgHistory As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents cboURL As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents langCBO As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents bytecount As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblBattery As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents progressBattery1 As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' coredll is the Windows CE system library. hIcon is passed ByRef so the native call can write
    ''' the icon handle back into it.
    ''' </summary>
    <DllImport("coredll")> Private Shared Function ExtractIconEx(ByVal lpszFile As String, ByVal nIconIndex As Integer, ByVal hiconLarge As Integer, ByRef hIcon As IntPtr, ByVal nIcons As Integer) As IntPtr
    End Function
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    <DllImport("coredll")> _
    Public Shared Function GetSystemPowerStatusEx(ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX, ByVal fUpdate As Boolean) As Integer
    End Function
    ''' <summary>
    ''' dwLen must be the byte size of the SYSTEM_POWER_STATUS_EX2 structure passed in, so the
    ''' native side knows how much it may fill.
    ''' </summary>
    <DllImport("coredll")> _
    Public Shared Function GetSystemPowerStatusEx2(ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX2, ByVal dwLen As Integer, ByVal fUpdate As Boolean) As Integer
    End Function
#End Region
#Region "Constants"
    ''' <summary>
    ''' AC line status values: one byte, with &amp;HFF meaning the status could not be read.
    ''' </summary>
    Public Const AC_LINE_OFFLINE As Byte = &H0
    Public Const AC_LINE_ONLINE As Byte = &H1
    Public Const AC_LINE_BACKUP_POWER As Byte = &H2
    Public Const AC_LINE_UNKNOWN As Byte = &HFF

    ''' <summary>
    ''' Battery flags are bits and can combine: charging plus high is &amp;H08 Or &amp;H01 =
    ''' &amp;H09. BATTERY_FLAG_UNKNOWN (&amp;HFF) has every bit set, so test it for equality before
    ''' masking, or every flag will appear present.
    ''' </summary>
    Public Const BATTERY_FLAG_HIGH As Byte = &H1
    Public Const BATTERY_FLAG_LOW As Byte = &H2
    Public Const BATTERY_FLAG_CRITICAL As Byte = &H4
    Public Const BATTERY_FLAG_CHARGING As Byte = &H8
    Public Const BATTERY_FLAG_NO_BATTERY As Byte = &H80
    Public Const BATTERY_FLAG_UNKNOWN As Byte = &HFF
    ''' <summary>
    ''' A valid percentage is 0 to 100. &amp;HFF marks it unknown and must not be shown as 255%.
    ''' </summary>
    Public Const BATTERY_PERCENTAGE_UNKNOWN As Byte = &HFF
    ''' <summary>
    ''' Battery life values are counts, so unknown is -1 instead of a byte marker.
    ''' </summary>
    Public Const BATTERY_LIFE_UNKNOWN As Integer = -1

    ''' <summary>
    ''' Chemistry codes 1 to 5 name cell types; 255 means the type is not known.
    ''' </summary>
    Public Const BATTERY_CHEMISTRY_ALKALINE As Byte = 1
    Public Const BATTERY_CHEMISTRY_NICD As Byte = 2
    Public Const BATTERY_CHEMISTRY_NIMH As Byte = 3
    Public Const BATTERY_CHEMISTRY_LION As Byte = 4
    Public Const BATTERY_CHEMISTRY_LIPOLY As Byte = 5
    Public Const BATTERY_CHEMISTRY_UNKNOWN As Byte = 255
#End Region
#Region "Methods - Private"


    Private Sub ConfirmFiles()
        ' Only the history XML and XSD are checked. With Or, both Exists calls always run, and the
        ' message shows if either file is absent.
        If (Not (IO.File.Exists(xmlfilename)) Or Not (IO.File.Exists(xsdfilename))) Then
            MsgBox("One or more required files are missing or corrupted. Please reinstall pBrowse", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "pBrowse 6.1")
            ' Detaches the history grid's bindings before the deferred close, so the grid holds no
            ' link to the history data while the form shuts down.
            dgHistory.DataBindings.Clear()
            ' The form closes once Load has finished; closing it inside Load breaks its creation.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If
    End Sub

    ''' <summary>
    ''' Disables MenuItem15 through MenuItem22, eight items in all. Other menu items keep their
    ''' state.
    ''' </summary>
    Private Sub Trial()
        MenuItem15.Enabled = False
        MenuItem16.Enabled = False
        MenuItem17.Enabled = False
        MenuItem18.Enabled = False
        MenuItem19.Enabled = False
        MenuItem20.Enabled = False
        MenuItem21.Enabled = False
        MenuItem22.Enabled = False
    End Sub


    ''' <summary>
    ''' Hides the tree view and all ten HtmlViewer controls, but leaves WebBrowser1 alone. Only
    ''' visibility changes, so loaded pages stay in the hidden controls.
    ''' </summary>
    Private Sub HideAllHTMLViewers()
        TreeView1.Hide()
        HtmlViewer1.Hide()
        HtmlViewer2.Hide()
        HtmlViewer3.Hide()
        HtmlViewer4.Hide()
        HtmlViewer5.Hide()
        HtmlViewer6.Hide()
        HtmlViewer7.Hide()
        HtmlViewer8.Hide()
        HtmlViewer9.Hide()
        HtmlViewer10.Hide()
    End Sub

#End Region
    ' Component Designer
    Public Sub New()
        ' Field initializers such as the splash form and file paths run right after MyBase.New.
        ' Because splash.Show comes before InitializeComponent, the splash is visible while the
        ' controls are built.
        MyBase.New()

        ' Detect Current Application Version
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        ReleaseVersion = asm.GetName.Version.Major.ToString & "." & asm.GetName.Version.Minor.ToString & "." & asm.GetName.Version.Build.ToString

        ' Splash Form
        splash.Show()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Hands disposing straight to the base form and adds no cleanup of its own in this
        ' override.
        MyBase.Dispose(disposing)    ' Required by the Windows Form Designer
    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents dgFavorites As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents progressbattery2 As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents pbarVolt As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
