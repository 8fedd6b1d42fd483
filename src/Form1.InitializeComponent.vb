Imports System
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net.WebClient
Imports Microsoft.Win32
Imports OpenNETCF.Net.Ftp
Imports OpenNETCF.Windows.Forms
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.HtmlViewer1 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer2 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer3 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer4 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer5 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer6 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer7 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer8 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer9 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.HtmlViewer10 = New OpenNETCF.Windows.Forms.WebBrowser
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboURL = New System.Windows.Forms.ComboBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.webaddresstext = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dgHistory = New System.Windows.Forms.DataGrid
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.langCBO = New System.Windows.Forms.ComboBox
        Me.dgFavorites = New System.Windows.Forms.DataGrid
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.bytecount = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.pbarBackup = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.pbarVolt = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.lbl2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.progressbattery2 = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.progressBattery1 = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblBattery = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.TreeView1 = New System.Windows.Forms.TreeView
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem7)
        '
        'MenuItem1
        '
        Me.MenuItem1.Enabled = CType(resources.GetObject("MenuItem1.Enabled"), Boolean)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem1.Text = resources.GetString("MenuItem1.Text")
        '
        'MenuItem10
        '
        Me.MenuItem10.Enabled = CType(resources.GetObject("MenuItem10.Enabled"), Boolean)
        Me.MenuItem10.Text = resources.GetString("MenuItem10.Text")
        '
        'MenuItem11
        '
        Me.MenuItem11.Enabled = CType(resources.GetObject("MenuItem11.Enabled"), Boolean)
        Me.MenuItem11.Text = resources.GetString("MenuItem11.Text")
        '
        'MenuItem2
        '
        Me.MenuItem2.Enabled = CType(resources.GetObject("MenuItem2.Enabled"), Boolean)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem24)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem26)
        Me.MenuItem2.Text = resources.GetString("MenuItem2.Text")
        '
        'MenuItem5
        '
        Me.MenuItem5.Enabled = CType(resources.GetObject("MenuItem5.Enabled"), Boolean)
        Me.MenuItem5.Text = resources.GetString("MenuItem5.Text")
        '
        'MenuItem4
        '
        Me.MenuItem4.Enabled = CType(resources.GetObject("MenuItem4.Enabled"), Boolean)
        Me.MenuItem4.Text = resources.GetString("MenuItem4.Text")
        '
        'MenuItem6
        '
        Me.MenuItem6.Enabled = CType(resources.GetObject("MenuItem6.Enabled"), Boolean)
        Me.MenuItem6.Text = resources.GetString("MenuItem6.Text")
        '
        'MenuItem8
        '
        Me.MenuItem8.Enabled = CType(resources.GetObject("MenuItem8.Enabled"), Boolean)
        Me.MenuItem8.Text = resources.GetString("MenuItem8.Text")
        '
        'MenuItem24
        '
        Me.MenuItem24.Enabled = CType(resources.GetObject("MenuItem24.Enabled"), Boolean)
        Me.MenuItem24.Text = resources.GetString("MenuItem24.Text")
        '
        'MenuItem26
        '
        Me.MenuItem26.Enabled = CType(resources.GetObject("MenuItem26.Enabled"), Boolean)
        Me.MenuItem26.Text = resources.GetString("MenuItem26.Text")
        '
        'MenuItem3
        '
        Me.MenuItem3.Enabled = CType(resources.GetObject("MenuItem3.Enabled"), Boolean)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem14)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem15)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem16)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem17)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem18)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem19)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem20)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem21)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem22)
        Me.MenuItem3.Text = resources.GetString("MenuItem3.Text")
        '
        'MenuItem13
        '
        Me.MenuItem13.Enabled = CType(resources.GetObject("MenuItem13.Enabled"), Boolean)
        Me.MenuItem13.Text = resources.GetString("MenuItem13.Text")
        '
        'MenuItem14
        '
        Me.MenuItem14.Enabled = CType(resources.GetObject("MenuItem14.Enabled"), Boolean)
        Me.MenuItem14.Text = resources.GetString("MenuItem14.Text")
        '
        'MenuItem15
        '
        Me.MenuItem15.Enabled = CType(resources.GetObject("MenuItem15.Enabled"), Boolean)
        Me.MenuItem15.Text = resources.GetString("MenuItem15.Text")
        '
        'MenuItem16
        '
        Me.MenuItem16.Enabled = CType(resources.GetObject("MenuItem16.Enabled"), Boolean)
        Me.MenuItem16.Text = resources.GetString("MenuItem16.Text")
        '
        'MenuItem17
        '
        Me.MenuItem17.Enabled = CType(resources.GetObject("MenuItem17.Enabled"), Boolean)
        Me.MenuItem17.Text = resources.GetString("MenuItem17.Text")
        '
        'MenuItem18
        '
        Me.MenuItem18.Enabled = CType(resources.GetObject("MenuItem18.Enabled"), Boolean)
        Me.MenuItem18.Text = resources.GetString("MenuItem18.Text")
        '
        'MenuItem19
        '
        Me.MenuItem19.Enabled = CType(resources.GetObject("MenuItem19.Enabled"), Boolean)
        Me.MenuItem19.Text = resources.GetString("MenuItem19.Text")
        '
        'MenuItem20
        '
        Me.MenuItem20.Enabled = CType(resources.GetObject("MenuItem20.Enabled"), Boolean)
        Me.MenuItem20.Text = resources.GetString("MenuItem20.Text")
        '
        'MenuItem21
        '
        Me.MenuItem21.Enabled = CType(resources.GetObject("MenuItem21.Enabled"), Boolean)
        Me.MenuItem21.Text = resources.GetString("MenuItem21.Text")
        '
        'MenuItem22
        '
        Me.MenuItem22.Enabled = CType(resources.GetObject("MenuItem22.Enabled"), Boolean)
        Me.MenuItem22.Text = resources.GetString("MenuItem22.Text")
        '
        'MenuItem7
        '
        Me.MenuItem7.Enabled = CType(resources.GetObject("MenuItem7.Enabled"), Boolean)
        Me.MenuItem7.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem7.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem7.MenuItems.Add(Me.MenuItem23)
        Me.MenuItem7.MenuItems.Add(Me.MenuItem25)
        Me.MenuItem7.Text = resources.GetString("MenuItem7.Text")
        '
        'MenuItem9
        '
        Me.MenuItem9.Enabled = CType(resources.GetObject("MenuItem9.Enabled"), Boolean)
        Me.MenuItem9.Text = resources.GetString("MenuItem9.Text")
        '
        'MenuItem12
        '
        Me.MenuItem12.Enabled = CType(resources.GetObject("MenuItem12.Enabled"), Boolean)
        Me.MenuItem12.Text = resources.GetString("MenuItem12.Text")
        '
        'MenuItem23
        '
        Me.MenuItem23.Enabled = CType(resources.GetObject("MenuItem23.Enabled"), Boolean)
        Me.MenuItem23.Text = resources.GetString("MenuItem23.Text")
        '
        'MenuItem25
        '
        Me.MenuItem25.Enabled = CType(resources.GetObject("MenuItem25.Enabled"), Boolean)
        Me.MenuItem25.Text = resources.GetString("MenuItem25.Text")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.txtURL)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Enabled = CType(resources.GetObject("Panel1.Enabled"), Boolean)
        Me.Panel1.Location = CType(resources.GetObject("Panel1.Location"), System.Drawing.Point)
        Me.Panel1.Size = CType(resources.GetObject("Panel1.Size"), System.Drawing.Size)
        Me.Panel1.Text = resources.GetString("Panel1.Text")
        Me.Panel1.Visible = CType(resources.GetObject("Panel1.Visible"), Boolean)
        '
        'txtURL
        '
        Me.txtURL.Enabled = CType(resources.GetObject("txtURL.Enabled"), Boolean)
        Me.txtURL.Font = CType(resources.GetObject("txtURL.Font"), System.Drawing.Font)
        Me.txtURL.Location = CType(resources.GetObject("txtURL.Location"), System.Drawing.Point)
        Me.txtURL.MaxLength = CType(resources.GetObject("txtURL.MaxLength"), Integer)
        Me.txtURL.Multiline = CType(resources.GetObject("txtURL.Multiline"), Boolean)
        Me.txtURL.PasswordChar = CType(resources.GetObject("txtURL.PasswordChar"), Char)
        Me.txtURL.ScrollBars = CType(resources.GetObject("txtURL.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtURL.Size = CType(resources.GetObject("txtURL.Size"), System.Drawing.Size)
        Me.txtURL.Text = resources.GetString("txtURL.Text")
        Me.txtURL.TextAlign = CType(resources.GetObject("txtURL.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtURL.Visible = CType(resources.GetObject("txtURL.Visible"), Boolean)
        Me.txtURL.WordWrap = CType(resources.GetObject("txtURL.WordWrap"), Boolean)
        '
        'Label1
        '
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.ForeColor = System.Drawing.Color.GhostWhite
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.ImageSize = CType(resources.GetObject("ImageList1.ImageSize"), System.Drawing.Size)
        '
        'HtmlViewer1
        '
        Me.HtmlViewer1.BackColor = System.Drawing.Color.White
        Me.HtmlViewer1.EnableClearType = True
        Me.HtmlViewer1.EnableContextMenu = True
        Me.HtmlViewer1.Enabled = CType(resources.GetObject("HtmlViewer1.Enabled"), Boolean)
        Me.HtmlViewer1.Font = CType(resources.GetObject("HtmlViewer1.Font"), System.Drawing.Font)
        Me.HtmlViewer1.Location = CType(resources.GetObject("HtmlViewer1.Location"), System.Drawing.Point)
        Me.HtmlViewer1.Size = CType(resources.GetObject("HtmlViewer1.Size"), System.Drawing.Size)
        Me.HtmlViewer1.Text = resources.GetString("HtmlViewer1.Text")
        Me.HtmlViewer1.Url = ""
        Me.HtmlViewer1.Visible = CType(resources.GetObject("HtmlViewer1.Visible"), Boolean)
        '
        'HtmlViewer2
        '
        Me.HtmlViewer2.BackColor = System.Drawing.Color.White
        Me.HtmlViewer2.Enabled = CType(resources.GetObject("HtmlViewer2.Enabled"), Boolean)
        Me.HtmlViewer2.Font = CType(resources.GetObject("HtmlViewer2.Font"), System.Drawing.Font)
        Me.HtmlViewer2.Location = CType(resources.GetObject("HtmlViewer2.Location"), System.Drawing.Point)
        Me.HtmlViewer2.Size = CType(resources.GetObject("HtmlViewer2.Size"), System.Drawing.Size)
        Me.HtmlViewer2.Text = resources.GetString("HtmlViewer2.Text")
        Me.HtmlViewer2.Url = ""
        Me.HtmlViewer2.Visible = CType(resources.GetObject("HtmlViewer2.Visible"), Boolean)
        '
        'HtmlViewer3
        '
        Me.HtmlViewer3.BackColor = System.Drawing.Color.White
        Me.HtmlViewer3.Enabled = CType(resources.GetObject("HtmlViewer3.Enabled"), Boolean)
        Me.HtmlViewer3.Font = CType(resources.GetObject("HtmlViewer3.Font"), System.Drawing.Font)
        Me.HtmlViewer3.Location = CType(resources.GetObject("HtmlViewer3.Location"), System.Drawing.Point)
        Me.HtmlViewer3.Size = CType(resources.GetObject("HtmlViewer3.Size"), System.Drawing.Size)
        Me.HtmlViewer3.Text = resources.GetString("HtmlViewer3.Text")
        Me.HtmlViewer3.Url = ""
        Me.HtmlViewer3.Visible = CType(resources.GetObject("HtmlViewer3.Visible"), Boolean)
        '
        'HtmlViewer4
        '
        Me.HtmlViewer4.BackColor = System.Drawing.Color.White
        Me.HtmlViewer4.Enabled = CType(resources.GetObject("HtmlViewer4.Enabled"), Boolean)
        Me.HtmlViewer4.Font = CType(resources.GetObject("HtmlViewer4.Font"), System.Drawing.Font)
        Me.HtmlViewer4.Location = CType(resources.GetObject("HtmlViewer4.Location"), System.Drawing.Point)
        Me.HtmlViewer4.Size = CType(resources.GetObject("HtmlViewer4.Size"), System.Drawing.Size)
        Me.HtmlViewer4.Text = resources.GetString("HtmlViewer4.Text")
        Me.HtmlViewer4.Url = ""
        Me.HtmlViewer4.Visible = CType(resources.GetObject("HtmlViewer4.Visible"), Boolean)
        '
        'HtmlViewer5
        '
        Me.HtmlViewer5.BackColor = System.Drawing.Color.White
        Me.HtmlViewer5.Enabled = CType(resources.GetObject("HtmlViewer5.Enabled"), Boolean)
        Me.HtmlViewer5.Font = CType(resources.GetObject("HtmlViewer5.Font"), System.Drawing.Font)
        Me.HtmlViewer5.Location = CType(resources.GetObject("HtmlViewer5.Location"), System.Drawing.Point)
        Me.HtmlViewer5.Size = CType(resources.GetObject("HtmlViewer5.Size"), System.Drawing.Size)
        Me.HtmlViewer5.Text = resources.GetString("HtmlViewer5.Text")
        Me.HtmlViewer5.Url = ""
        Me.HtmlViewer5.Visible = CType(resources.GetObject("HtmlViewer5.Visible"), Boolean)
        '
        'HtmlViewer6
        '
        Me.HtmlViewer6.BackColor = System.Drawing.Color.White
        Me.HtmlViewer6.Enabled = CType(resources.GetObject("HtmlViewer6.Enabled"), Boolean)
        Me.HtmlViewer6.Font = CType(resources.GetObject("HtmlViewer6.Font"), System.Drawing.Font)
        Me.HtmlViewer6.Location = CType(resources.GetObject("HtmlViewer6.Location"), System.Drawing.Point)
        Me.HtmlViewer6.Size = CType(resources.GetObject("HtmlViewer6.Size"), System.Drawing.Size)
        Me.HtmlViewer6.Text = resources.GetString("HtmlViewer6.Text")
        Me.HtmlViewer6.Url = ""
        Me.HtmlViewer6.Visible = CType(resources.GetObject("HtmlViewer6.Visible"), Boolean)
        '
        'HtmlViewer7
        '
        Me.HtmlViewer7.BackColor = System.Drawing.Color.White
        Me.HtmlViewer7.Enabled = CType(resources.GetObject("HtmlViewer7.Enabled"), Boolean)
        Me.HtmlViewer7.Font = CType(resources.GetObject("HtmlViewer7.Font"), System.Drawing.Font)
        Me.HtmlViewer7.Location = CType(resources.GetObject("HtmlViewer7.Location"), System.Drawing.Point)
        Me.HtmlViewer7.Size = CType(resources.GetObject("HtmlViewer7.Size"), System.Drawing.Size)
        Me.HtmlViewer7.Text = resources.GetString("HtmlViewer7.Text")
        Me.HtmlViewer7.Url = ""
        Me.HtmlViewer7.Visible = CType(resources.GetObject("HtmlViewer7.Visible"), Boolean)
        '
        'HtmlViewer8
        '
        Me.HtmlViewer8.BackColor = System.Drawing.Color.White
        Me.HtmlViewer8.Enabled = CType(resources.GetObject("HtmlViewer8.Enabled"), Boolean)
        Me.HtmlViewer8.Font = CType(resources.GetObject("HtmlViewer8.Font"), System.Drawing.Font)
        Me.HtmlViewer8.Location = CType(resources.GetObject("HtmlViewer8.Location"), System.Drawing.Point)
        Me.HtmlViewer8.Size = CType(resources.GetObject("HtmlViewer8.Size"), System.Drawing.Size)
        Me.HtmlViewer8.Text = resources.GetString("HtmlViewer8.Text")
        Me.HtmlViewer8.Url = ""
        Me.HtmlViewer8.Visible = CType(resources.GetObject("HtmlViewer8.Visible"), Boolean)
        '
        'HtmlViewer9
        '
        Me.HtmlViewer9.BackColor = System.Drawing.Color.White
        Me.HtmlViewer9.Enabled = CType(resources.GetObject("HtmlViewer9.Enabled"), Boolean)
        Me.HtmlViewer9.Font = CType(resources.GetObject("HtmlViewer9.Font"), System.Drawing.Font)
        Me.HtmlViewer9.Location = CType(resources.GetObject("HtmlViewer9.Location"), System.Drawing.Point)
        Me.HtmlViewer9.Size = CType(resources.GetObject("HtmlViewer9.Size"), System.Drawing.Size)
        Me.HtmlViewer9.Text = resources.GetString("HtmlViewer9.Text")
        Me.HtmlViewer9.Url = ""
        Me.HtmlViewer9.Visible = CType(resources.GetObject("HtmlViewer9.Visible"), Boolean)
        '
        'HtmlViewer10
        '
        Me.HtmlViewer10.BackColor = System.Drawing.Color.White
        Me.HtmlViewer10.Enabled = CType(resources.GetObject("HtmlViewer10.Enabled"), Boolean)
        Me.HtmlViewer10.Font = CType(resources.GetObject("HtmlViewer10.Font"), System.Drawing.Font)
        Me.HtmlViewer10.Location = CType(resources.GetObject("HtmlViewer10.Location"), System.Drawing.Point)
        Me.HtmlViewer10.Size = CType(resources.GetObject("HtmlViewer10.Size"), System.Drawing.Size)
        Me.HtmlViewer10.Text = resources.GetString("HtmlViewer10.Text")
        Me.HtmlViewer10.Url = ""
        Me.HtmlViewer10.Visible = CType(resources.GetObject("HtmlViewer10.Visible"), Boolean)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cboURL)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.webaddresstext)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Enabled = CType(resources.GetObject("Panel2.Enabled"), Boolean)
        Me.Panel2.Location = CType(resources.GetObject("Panel2.Location"), System.Drawing.Point)
        Me.Panel2.Size = CType(resources.GetObject("Panel2.Size"), System.Drawing.Size)
        Me.Panel2.Text = resources.GetString("Panel2.Text")
        Me.Panel2.Visible = CType(resources.GetObject("Panel2.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'cboURL
        '
        Me.cboURL.Enabled = CType(resources.GetObject("cboURL.Enabled"), Boolean)
        Me.cboURL.Font = CType(resources.GetObject("cboURL.Font"), System.Drawing.Font)
        Me.cboURL.Location = CType(resources.GetObject("cboURL.Location"), System.Drawing.Point)
        Me.cboURL.Size = CType(resources.GetObject("cboURL.Size"), System.Drawing.Size)
        Me.cboURL.Text = resources.GetString("cboURL.Text")
        Me.cboURL.Visible = CType(resources.GetObject("cboURL.Visible"), Boolean)
        '
        'Button3
        '
        Me.Button3.Enabled = CType(resources.GetObject("Button3.Enabled"), Boolean)
        Me.Button3.Font = CType(resources.GetObject("Button3.Font"), System.Drawing.Font)
        Me.Button3.Location = CType(resources.GetObject("Button3.Location"), System.Drawing.Point)
        Me.Button3.Size = CType(resources.GetObject("Button3.Size"), System.Drawing.Size)
        Me.Button3.Text = resources.GetString("Button3.Text")
        Me.Button3.Visible = CType(resources.GetObject("Button3.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'webaddresstext
        '
        Me.webaddresstext.Enabled = CType(resources.GetObject("webaddresstext.Enabled"), Boolean)
        Me.webaddresstext.Font = CType(resources.GetObject("webaddresstext.Font"), System.Drawing.Font)
        Me.webaddresstext.Location = CType(resources.GetObject("webaddresstext.Location"), System.Drawing.Point)
        Me.webaddresstext.MaxLength = CType(resources.GetObject("webaddresstext.MaxLength"), Integer)
        Me.webaddresstext.Multiline = CType(resources.GetObject("webaddresstext.Multiline"), Boolean)
        Me.webaddresstext.PasswordChar = CType(resources.GetObject("webaddresstext.PasswordChar"), Char)
        Me.webaddresstext.ScrollBars = CType(resources.GetObject("webaddresstext.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.webaddresstext.Size = CType(resources.GetObject("webaddresstext.Size"), System.Drawing.Size)
        Me.webaddresstext.Text = resources.GetString("webaddresstext.Text")
        Me.webaddresstext.TextAlign = CType(resources.GetObject("webaddresstext.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.webaddresstext.Visible = CType(resources.GetObject("webaddresstext.Visible"), Boolean)
        Me.webaddresstext.WordWrap = CType(resources.GetObject("webaddresstext.WordWrap"), Boolean)
        '
        'Button1
        '
        Me.Button1.Enabled = CType(resources.GetObject("Button1.Enabled"), Boolean)
        Me.Button1.Font = CType(resources.GetObject("Button1.Font"), System.Drawing.Font)
        Me.Button1.Location = CType(resources.GetObject("Button1.Location"), System.Drawing.Point)
        Me.Button1.Size = CType(resources.GetObject("Button1.Size"), System.Drawing.Size)
        Me.Button1.Text = resources.GetString("Button1.Text")
        Me.Button1.Visible = CType(resources.GetObject("Button1.Visible"), Boolean)
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dgHistory)
        Me.Panel3.Enabled = CType(resources.GetObject("Panel3.Enabled"), Boolean)
        Me.Panel3.Location = CType(resources.GetObject("Panel3.Location"), System.Drawing.Point)
        Me.Panel3.Size = CType(resources.GetObject("Panel3.Size"), System.Drawing.Size)
        Me.Panel3.Text = resources.GetString("Panel3.Text")
        Me.Panel3.Visible = CType(resources.GetObject("Panel3.Visible"), Boolean)
        '
        'dgHistory
        '
        Me.dgHistory.Enabled = CType(resources.GetObject("dgHistory.Enabled"), Boolean)
        Me.dgHistory.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.dgHistory.Location = CType(resources.GetObject("dgHistory.Location"), System.Drawing.Point)
        Me.dgHistory.Size = CType(resources.GetObject("dgHistory.Size"), System.Drawing.Size)
        Me.dgHistory.Text = resources.GetString("dgHistory.Text")
        Me.dgHistory.Visible = CType(resources.GetObject("dgHistory.Visible"), Boolean)
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = resources.GetString("DataGridTextBoxColumn1.HeaderText")
        Me.DataGridTextBoxColumn1.NullText = resources.GetString("DataGridTextBoxColumn1.NullText")
        Me.DataGridTextBoxColumn1.Width = CType(resources.GetObject("DataGridTextBoxColumn1.Width"), Integer)
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = resources.GetString("DataGridTextBoxColumn2.HeaderText")
        Me.DataGridTextBoxColumn2.NullText = resources.GetString("DataGridTextBoxColumn2.NullText")
        Me.DataGridTextBoxColumn2.Width = CType(resources.GetObject("DataGridTextBoxColumn2.Width"), Integer)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel4.Controls.Add(Me.Button4)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.langCBO)
        Me.Panel4.Controls.Add(Me.dgFavorites)
        Me.Panel4.Enabled = CType(resources.GetObject("Panel4.Enabled"), Boolean)
        Me.Panel4.Location = CType(resources.GetObject("Panel4.Location"), System.Drawing.Point)
        Me.Panel4.Size = CType(resources.GetObject("Panel4.Size"), System.Drawing.Size)
        Me.Panel4.Text = resources.GetString("Panel4.Text")
        Me.Panel4.Visible = CType(resources.GetObject("Panel4.Visible"), Boolean)
        '
        'Button4
        '
        Me.Button4.Enabled = CType(resources.GetObject("Button4.Enabled"), Boolean)
        Me.Button4.Font = CType(resources.GetObject("Button4.Font"), System.Drawing.Font)
        Me.Button4.Location = CType(resources.GetObject("Button4.Location"), System.Drawing.Point)
        Me.Button4.Size = CType(resources.GetObject("Button4.Size"), System.Drawing.Size)
        Me.Button4.Text = resources.GetString("Button4.Text")
        Me.Button4.Visible = CType(resources.GetObject("Button4.Visible"), Boolean)
        '
        'Button2
        '
        Me.Button2.Enabled = CType(resources.GetObject("Button2.Enabled"), Boolean)
        Me.Button2.Font = CType(resources.GetObject("Button2.Font"), System.Drawing.Font)
        Me.Button2.Location = CType(resources.GetObject("Button2.Location"), System.Drawing.Point)
        Me.Button2.Size = CType(resources.GetObject("Button2.Size"), System.Drawing.Size)
        Me.Button2.Text = resources.GetString("Button2.Text")
        Me.Button2.Visible = CType(resources.GetObject("Button2.Visible"), Boolean)
        '
        'Label4
        '
        Me.Label4.Enabled = CType(resources.GetObject("Label4.Enabled"), Boolean)
        Me.Label4.Font = CType(resources.GetObject("Label4.Font"), System.Drawing.Font)
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.Point)
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.Size)
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label4.Visible = CType(resources.GetObject("Label4.Visible"), Boolean)
        '
        'langCBO
        '
        Me.langCBO.Enabled = CType(resources.GetObject("langCBO.Enabled"), Boolean)
        Me.langCBO.Font = CType(resources.GetObject("langCBO.Font"), System.Drawing.Font)
        Me.langCBO.Items.Add(resources.GetString("resource1"))
        Me.langCBO.Items.Add(resources.GetString("resource2"))
        Me.langCBO.Location = CType(resources.GetObject("langCBO.Location"), System.Drawing.Point)
        Me.langCBO.Size = CType(resources.GetObject("langCBO.Size"), System.Drawing.Size)
        Me.langCBO.Text = resources.GetString("langCBO.Text")
        Me.langCBO.Visible = CType(resources.GetObject("langCBO.Visible"), Boolean)
        '
        'dgFavorites
        '
        Me.dgFavorites.Enabled = CType(resources.GetObject("dgFavorites.Enabled"), Boolean)
        Me.dgFavorites.Location = CType(resources.GetObject("dgFavorites.Location"), System.Drawing.Point)
        Me.dgFavorites.Size = CType(resources.GetObject("dgFavorites.Size"), System.Drawing.Size)
        Me.dgFavorites.Text = resources.GetString("dgFavorites.Text")
        Me.dgFavorites.Visible = CType(resources.GetObject("dgFavorites.Visible"), Boolean)
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.bytecount)
        Me.Panel5.Controls.Add(Me.ProgressBar1)
        Me.Panel5.Enabled = CType(resources.GetObject("Panel5.Enabled"), Boolean)
        Me.Panel5.Location = CType(resources.GetObject("Panel5.Location"), System.Drawing.Point)
        Me.Panel5.Size = CType(resources.GetObject("Panel5.Size"), System.Drawing.Size)
        Me.Panel5.Text = resources.GetString("Panel5.Text")
        Me.Panel5.Visible = CType(resources.GetObject("Panel5.Visible"), Boolean)
        '
        'bytecount
        '
        Me.bytecount.Enabled = CType(resources.GetObject("bytecount.Enabled"), Boolean)
        Me.bytecount.Font = CType(resources.GetObject("bytecount.Font"), System.Drawing.Font)
        Me.bytecount.Location = CType(resources.GetObject("bytecount.Location"), System.Drawing.Point)
        Me.bytecount.Size = CType(resources.GetObject("bytecount.Size"), System.Drawing.Size)
        Me.bytecount.Text = resources.GetString("bytecount.Text")
        Me.bytecount.TextAlign = CType(resources.GetObject("bytecount.TextAlign"), System.Drawing.ContentAlignment)
        Me.bytecount.Visible = CType(resources.GetObject("bytecount.Visible"), Boolean)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Enabled = CType(resources.GetObject("ProgressBar1.Enabled"), Boolean)
        Me.ProgressBar1.Location = CType(resources.GetObject("ProgressBar1.Location"), System.Drawing.Point)
        Me.ProgressBar1.Size = CType(resources.GetObject("ProgressBar1.Size"), System.Drawing.Size)
        Me.ProgressBar1.Text = resources.GetString("ProgressBar1.Text")
        Me.ProgressBar1.Visible = CType(resources.GetObject("ProgressBar1.Visible"), Boolean)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.pbarBackup)
        Me.Panel6.Controls.Add(Me.pbarVolt)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.Button5)
        Me.Panel6.Controls.Add(Me.lbl2)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.lbl1)
        Me.Panel6.Controls.Add(Me.progressbattery2)
        Me.Panel6.Controls.Add(Me.progressBattery1)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Controls.Add(Me.lblBattery)
        Me.Panel6.Enabled = CType(resources.GetObject("Panel6.Enabled"), Boolean)
        Me.Panel6.Location = CType(resources.GetObject("Panel6.Location"), System.Drawing.Point)
        Me.Panel6.Size = CType(resources.GetObject("Panel6.Size"), System.Drawing.Size)
        Me.Panel6.Text = resources.GetString("Panel6.Text")
        Me.Panel6.Visible = CType(resources.GetObject("Panel6.Visible"), Boolean)
        '
        'Label9
        '
        Me.Label9.Enabled = CType(resources.GetObject("Label9.Enabled"), Boolean)
        Me.Label9.Font = CType(resources.GetObject("Label9.Font"), System.Drawing.Font)
        Me.Label9.Location = CType(resources.GetObject("Label9.Location"), System.Drawing.Point)
        Me.Label9.Size = CType(resources.GetObject("Label9.Size"), System.Drawing.Size)
        Me.Label9.Text = resources.GetString("Label9.Text")
        Me.Label9.TextAlign = CType(resources.GetObject("Label9.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label9.Visible = CType(resources.GetObject("Label9.Visible"), Boolean)
        '
        'Label7
        '
        Me.Label7.Enabled = CType(resources.GetObject("Label7.Enabled"), Boolean)
        Me.Label7.Font = CType(resources.GetObject("Label7.Font"), System.Drawing.Font)
        Me.Label7.Location = CType(resources.GetObject("Label7.Location"), System.Drawing.Point)
        Me.Label7.Size = CType(resources.GetObject("Label7.Size"), System.Drawing.Size)
        Me.Label7.Text = resources.GetString("Label7.Text")
        Me.Label7.TextAlign = CType(resources.GetObject("Label7.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label7.Visible = CType(resources.GetObject("Label7.Visible"), Boolean)
        '
        'pbarBackup
        '
        Me.pbarBackup.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbarBackup.BarColor = System.Drawing.SystemColors.Highlight
        Me.pbarBackup.BarGradientColor = System.Drawing.Color.White
        Me.pbarBackup.BorderColor = System.Drawing.Color.Black
        Me.pbarBackup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbarBackup.Enabled = CType(resources.GetObject("pbarBackup.Enabled"), Boolean)
        Me.pbarBackup.Font = CType(resources.GetObject("pbarBackup.Font"), System.Drawing.Font)
        Me.pbarBackup.ForeColor = System.Drawing.Color.White
        Me.pbarBackup.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.TopDown
        Me.pbarBackup.Location = CType(resources.GetObject("pbarBackup.Location"), System.Drawing.Point)
        Me.pbarBackup.Maximum = 100
        Me.pbarBackup.Minimum = 0
        Me.pbarBackup.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.pbarBackup.ShowPercentValueText = True
        Me.pbarBackup.ShowValueText = False
        Me.pbarBackup.Size = CType(resources.GetObject("pbarBackup.Size"), System.Drawing.Size)
        Me.pbarBackup.Step = 0
        Me.pbarBackup.Text = resources.GetString("pbarBackup.Text")
        Me.pbarBackup.Value = 0
        Me.pbarBackup.Visible = CType(resources.GetObject("pbarBackup.Visible"), Boolean)
        '
        'pbarVolt
        '
        Me.pbarVolt.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbarVolt.BarColor = System.Drawing.Color.DarkGreen
        Me.pbarVolt.BarGradientColor = System.Drawing.Color.White
        Me.pbarVolt.BorderColor = System.Drawing.Color.Black
        Me.pbarVolt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbarVolt.Enabled = CType(resources.GetObject("pbarVolt.Enabled"), Boolean)
        Me.pbarVolt.Font = CType(resources.GetObject("pbarVolt.Font"), System.Drawing.Font)
        Me.pbarVolt.ForeColor = System.Drawing.Color.White
        Me.pbarVolt.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.TopDown
        Me.pbarVolt.Location = CType(resources.GetObject("pbarVolt.Location"), System.Drawing.Point)
        Me.pbarVolt.Maximum = 4100
        Me.pbarVolt.Minimum = 0
        Me.pbarVolt.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.pbarVolt.ShowPercentValueText = False
        Me.pbarVolt.ShowValueText = True
        Me.pbarVolt.Size = CType(resources.GetObject("pbarVolt.Size"), System.Drawing.Size)
        Me.pbarVolt.Step = 0
        Me.pbarVolt.Text = resources.GetString("pbarVolt.Text")
        Me.pbarVolt.Value = 0
        Me.pbarVolt.Visible = CType(resources.GetObject("pbarVolt.Visible"), Boolean)
        '
        'Label5
        '
        Me.Label5.Enabled = CType(resources.GetObject("Label5.Enabled"), Boolean)
        Me.Label5.Font = CType(resources.GetObject("Label5.Font"), System.Drawing.Font)
        Me.Label5.Location = CType(resources.GetObject("Label5.Location"), System.Drawing.Point)
        Me.Label5.Size = CType(resources.GetObject("Label5.Size"), System.Drawing.Size)
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.TextAlign = CType(resources.GetObject("Label5.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label5.Visible = CType(resources.GetObject("Label5.Visible"), Boolean)
        '
        'Button5
        '
        Me.Button5.Enabled = CType(resources.GetObject("Button5.Enabled"), Boolean)
        Me.Button5.Font = CType(resources.GetObject("Button5.Font"), System.Drawing.Font)
        Me.Button5.Location = CType(resources.GetObject("Button5.Location"), System.Drawing.Point)
        Me.Button5.Size = CType(resources.GetObject("Button5.Size"), System.Drawing.Size)
        Me.Button5.Text = resources.GetString("Button5.Text")
        Me.Button5.Visible = CType(resources.GetObject("Button5.Visible"), Boolean)
        '
        'lbl2
        '
        Me.lbl2.Enabled = CType(resources.GetObject("lbl2.Enabled"), Boolean)
        Me.lbl2.Font = CType(resources.GetObject("lbl2.Font"), System.Drawing.Font)
        Me.lbl2.Location = CType(resources.GetObject("lbl2.Location"), System.Drawing.Point)
        Me.lbl2.Size = CType(resources.GetObject("lbl2.Size"), System.Drawing.Size)
        Me.lbl2.Text = resources.GetString("lbl2.Text")
        Me.lbl2.TextAlign = CType(resources.GetObject("lbl2.TextAlign"), System.Drawing.ContentAlignment)
        Me.lbl2.Visible = CType(resources.GetObject("lbl2.Visible"), Boolean)
        '
        'Label8
        '
        Me.Label8.Enabled = CType(resources.GetObject("Label8.Enabled"), Boolean)
        Me.Label8.Font = CType(resources.GetObject("Label8.Font"), System.Drawing.Font)
        Me.Label8.Location = CType(resources.GetObject("Label8.Location"), System.Drawing.Point)
        Me.Label8.Size = CType(resources.GetObject("Label8.Size"), System.Drawing.Size)
        Me.Label8.Text = resources.GetString("Label8.Text")
        Me.Label8.TextAlign = CType(resources.GetObject("Label8.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label8.Visible = CType(resources.GetObject("Label8.Visible"), Boolean)
        '
        'lbl1
        '
        Me.lbl1.Enabled = CType(resources.GetObject("lbl1.Enabled"), Boolean)
        Me.lbl1.Font = CType(resources.GetObject("lbl1.Font"), System.Drawing.Font)
        Me.lbl1.Location = CType(resources.GetObject("lbl1.Location"), System.Drawing.Point)
        Me.lbl1.Size = CType(resources.GetObject("lbl1.Size"), System.Drawing.Size)
        Me.lbl1.Text = resources.GetString("lbl1.Text")
        Me.lbl1.TextAlign = CType(resources.GetObject("lbl1.TextAlign"), System.Drawing.ContentAlignment)
        Me.lbl1.Visible = CType(resources.GetObject("lbl1.Visible"), Boolean)
        '
        'progressbattery2
        '
        Me.progressbattery2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.progressbattery2.BarColor = System.Drawing.SystemColors.Highlight
        Me.progressbattery2.BarGradientColor = System.Drawing.Color.White
        Me.progressbattery2.BorderColor = System.Drawing.Color.Black
        Me.progressbattery2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.progressbattery2.Enabled = CType(resources.GetObject("progressbattery2.Enabled"), Boolean)
        Me.progressbattery2.Font = CType(resources.GetObject("progressbattery2.Font"), System.Drawing.Font)
        Me.progressbattery2.ForeColor = System.Drawing.Color.White
        Me.progressbattery2.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.TopDown
        Me.progressbattery2.Location = CType(resources.GetObject("progressbattery2.Location"), System.Drawing.Point)
        Me.progressbattery2.Maximum = 100
        Me.progressbattery2.Minimum = 0
        Me.progressbattery2.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.progressbattery2.ShowPercentValueText = True
        Me.progressbattery2.ShowValueText = False
        Me.progressbattery2.Size = CType(resources.GetObject("progressbattery2.Size"), System.Drawing.Size)
        Me.progressbattery2.Step = 0
        Me.progressbattery2.Text = resources.GetString("progressbattery2.Text")
        Me.progressbattery2.Value = 0
        Me.progressbattery2.Visible = CType(resources.GetObject("progressbattery2.Visible"), Boolean)
        '
        'progressBattery1
        '
        Me.progressBattery1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.progressBattery1.BarColor = System.Drawing.SystemColors.Highlight
        Me.progressBattery1.BarGradientColor = System.Drawing.Color.White
        Me.progressBattery1.BorderColor = System.Drawing.Color.Black
        Me.progressBattery1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.progressBattery1.Enabled = CType(resources.GetObject("progressBattery1.Enabled"), Boolean)
        Me.progressBattery1.Font = CType(resources.GetObject("progressBattery1.Font"), System.Drawing.Font)
        Me.progressBattery1.ForeColor = System.Drawing.Color.White
        Me.progressBattery1.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.TopDown
        Me.progressBattery1.Location = CType(resources.GetObject("progressBattery1.Location"), System.Drawing.Point)
        Me.progressBattery1.Maximum = 100
        Me.progressBattery1.Minimum = 0
        Me.progressBattery1.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.progressBattery1.ShowPercentValueText = True
        Me.progressBattery1.ShowValueText = False
        Me.progressBattery1.Size = CType(resources.GetObject("progressBattery1.Size"), System.Drawing.Size)
        Me.progressBattery1.Step = 0
        Me.progressBattery1.Text = resources.GetString("progressBattery1.Text")
        Me.progressBattery1.Value = 0
        Me.progressBattery1.Visible = CType(resources.GetObject("progressBattery1.Visible"), Boolean)
        '
        'Label6
        '
        Me.Label6.Enabled = CType(resources.GetObject("Label6.Enabled"), Boolean)
        Me.Label6.Font = CType(resources.GetObject("Label6.Font"), System.Drawing.Font)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = CType(resources.GetObject("Label6.Location"), System.Drawing.Point)
        Me.Label6.Size = CType(resources.GetObject("Label6.Size"), System.Drawing.Size)
        Me.Label6.Text = resources.GetString("Label6.Text")
        Me.Label6.TextAlign = CType(resources.GetObject("Label6.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label6.Visible = CType(resources.GetObject("Label6.Visible"), Boolean)
        '
        'lblBattery
        '
        Me.lblBattery.Enabled = CType(resources.GetObject("lblBattery.Enabled"), Boolean)
        Me.lblBattery.Font = CType(resources.GetObject("lblBattery.Font"), System.Drawing.Font)
        Me.lblBattery.Location = CType(resources.GetObject("lblBattery.Location"), System.Drawing.Point)
        Me.lblBattery.Size = CType(resources.GetObject("lblBattery.Size"), System.Drawing.Size)
        Me.lblBattery.Text = resources.GetString("lblBattery.Text")
        Me.lblBattery.TextAlign = CType(resources.GetObject("lblBattery.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblBattery.Visible = CType(resources.GetObject("lblBattery.Visible"), Boolean)
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        Me.SaveFileDialog1.Filter = resources.GetString("SaveFileDialog1.Filter")
        '
        'TreeView1
        '
        Me.TreeView1.Enabled = CType(resources.GetObject("TreeView1.Enabled"), Boolean)
        Me.TreeView1.ImageIndex = CType(resources.GetObject("TreeView1.ImageIndex"), Integer)
        Me.TreeView1.Location = CType(resources.GetObject("TreeView1.Location"), System.Drawing.Point)
        TreeNode1.ImageIndex = CType(resources.GetObject("TreeNode1.ImageIndex"), Integer)
        TreeNode1.SelectedImageIndex = CType(resources.GetObject("TreeNode1.SelectedImageIndex"), Integer)
        TreeNode1.Text = resources.GetString("TreeNode1.Text")
        Me.TreeView1.Nodes.Add(TreeNode1)
        Me.TreeView1.SelectedImageIndex = CType(resources.GetObject("TreeView1.SelectedImageIndex"), Integer)
        Me.TreeView1.Size = CType(resources.GetObject("TreeView1.Size"), System.Drawing.Size)
        Me.TreeView1.Text = resources.GetString("TreeView1.Text")
        Me.TreeView1.Visible = CType(resources.GetObject("TreeView1.Visible"), Boolean)
        '
        'Form1
        '
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.HtmlViewer10)
        Me.Controls.Add(Me.HtmlViewer9)
        Me.Controls.Add(Me.HtmlViewer8)
        Me.Controls.Add(Me.HtmlViewer7)
        Me.Controls.Add(Me.HtmlViewer6)
        Me.Controls.Add(Me.HtmlViewer5)
        Me.Controls.Add(Me.HtmlViewer4)
        Me.Controls.Add(Me.HtmlViewer3)
        Me.Controls.Add(Me.HtmlViewer2)
        Me.Controls.Add(Me.HtmlViewer1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Menu = Me.MainMenu1
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

#End Region


End Class
