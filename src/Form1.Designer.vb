Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Wait As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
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
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.lblURL = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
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
        Me.Wait = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dgHistory = New System.Windows.Forms.DataGrid
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem1.Text = "Display"
        Me.MenuItem10.Text = "Shrink"
        Me.MenuItem11.Text = "Exit"
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.Text = "Navigate"
        Me.MenuItem5.Text = "Open"
        Me.MenuItem4.Text = "Back"
        Me.MenuItem6.Text = "Stop"
        Me.MenuItem8.Text = "Refresh"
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
        Me.MenuItem3.Text = "Session"
        Me.MenuItem13.Text = "Session 1"
        Me.MenuItem14.Text = "Session 2"
        Me.MenuItem15.Text = "Session 3"
        Me.MenuItem16.Text = "Session 4"
        Me.MenuItem17.Text = "Session 5"
        Me.MenuItem18.Text = "Session 6"
        Me.MenuItem19.Text = "Session 7"
        Me.MenuItem20.Text = "Session 8"
        Me.MenuItem21.Text = "Session 9"
        Me.MenuItem22.Text = "Session 10"
        Me.MenuItem7.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem7.Text = "View"
        Me.MenuItem9.Text = "History"
        'Panel1 
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.txtURL)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(560, 0)
        Me.Panel1.Size = New System.Drawing.Size(200, 96)
        'txtURL 
        Me.txtURL.Location = New System.Drawing.Point(8, 32)
        Me.txtURL.Size = New System.Drawing.Size(184, 22)
        Me.txtURL.Text = "http://"
        'Label1 
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.ForeColor = System.Drawing.Color.GhostWhite
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(128, 24)
        Me.Label1.Text = "Navigate"
        'ImageList1 
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        'lblURL 
        Me.lblURL.Location = New System.Drawing.Point(8, 280)
        Me.lblURL.Size = New System.Drawing.Size(232, 24)
        'TextBox1 
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.TextBox1.Location = New System.Drawing.Point(0, 320)
        Me.TextBox1.Size = New System.Drawing.Size(216, 21)
        Me.TextBox1.Text = "http://"
        'HtmlViewer1 
        Me.HtmlViewer1.BackColor = System.Drawing.Color.White
        Me.HtmlViewer1.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer1.Text = "HtmlViewer1"
        Me.HtmlViewer1.Url = ""
        'HtmlViewer2 
        Me.HtmlViewer2.BackColor = System.Drawing.Color.White
        Me.HtmlViewer2.Location = New System.Drawing.Point(312, 248)
        Me.HtmlViewer2.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer2.Text = "HtmlViewer2"
        Me.HtmlViewer2.Url = ""
        'HtmlViewer3 
        Me.HtmlViewer3.BackColor = System.Drawing.Color.White
        Me.HtmlViewer3.Location = New System.Drawing.Point(544, 264)
        Me.HtmlViewer3.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer3.Text = "HtmlViewer3"
        Me.HtmlViewer3.Url = ""
        'HtmlViewer4 
        Me.HtmlViewer4.BackColor = System.Drawing.Color.White
        Me.HtmlViewer4.Location = New System.Drawing.Point(784, 264)
        Me.HtmlViewer4.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer4.Text = "HtmlViewer4"
        Me.HtmlViewer4.Url = ""
        'HtmlViewer5 
        Me.HtmlViewer5.BackColor = System.Drawing.Color.White
        Me.HtmlViewer5.Location = New System.Drawing.Point(80, 352)
        Me.HtmlViewer5.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer5.Text = "HtmlViewer5"
        Me.HtmlViewer5.Url = ""
        'HtmlViewer6 
        Me.HtmlViewer6.BackColor = System.Drawing.Color.White
        Me.HtmlViewer6.Location = New System.Drawing.Point(344, 344)
        Me.HtmlViewer6.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer6.Text = "HtmlViewer6"
        Me.HtmlViewer6.Url = ""
        'HtmlViewer7 
        Me.HtmlViewer7.BackColor = System.Drawing.Color.White
        Me.HtmlViewer7.Location = New System.Drawing.Point(520, 352)
        Me.HtmlViewer7.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer7.Text = "HtmlViewer7"
        Me.HtmlViewer7.Url = ""
        'HtmlViewer8 
        Me.HtmlViewer8.BackColor = System.Drawing.Color.White
        Me.HtmlViewer8.Location = New System.Drawing.Point(720, 344)
        Me.HtmlViewer8.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer8.Text = "HtmlViewer8"
        Me.HtmlViewer8.Url = ""
        'HtmlViewer9 
        Me.HtmlViewer9.BackColor = System.Drawing.Color.White
        Me.HtmlViewer9.Location = New System.Drawing.Point(968, 360)
        Me.HtmlViewer9.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer9.Text = "HtmlViewer9"
        Me.HtmlViewer9.Url = ""
        'HtmlViewer10 
        Me.HtmlViewer10.BackColor = System.Drawing.Color.White
        Me.HtmlViewer10.Location = New System.Drawing.Point(960, 248)
        Me.HtmlViewer10.Size = New System.Drawing.Size(240, 272)
        Me.HtmlViewer10.Text = "HtmlViewer10"
        Me.HtmlViewer10.Url = ""
        'Panel2 
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cboURL)
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.webaddresstext)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Location = New System.Drawing.Point(480, 8)
        Me.Panel2.Size = New System.Drawing.Size(240, 98)
        'Label3 
        Me.Label3.Font = New System.Drawing.Font("Sylfaen", 11.25!, System.Drawing.FontStyle.Regular)
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(2, 55)
        Me.Label3.Size = New System.Drawing.Size(160, 16)
        Me.Label3.Text = "or enter web address"
        'cboURL 
        Me.cboURL.Location = New System.Drawing.Point(0, 28)
        Me.cboURL.Size = New System.Drawing.Size(239, 22)
        'Button3 
        Me.Button3.Location = New System.Drawing.Point(208, 76)
        Me.Button3.Size = New System.Drawing.Size(32, 22)
        Me.Button3.Text = "Go"
        'Label2 
        Me.Label2.Font = New System.Drawing.Font("Sylfaen", 11.25!, System.Drawing.FontStyle.Regular)
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.Text = "Select web address"
        'webaddresstext 
        Me.webaddresstext.Location = New System.Drawing.Point(0, 76)
        Me.webaddresstext.MaxLength = 255
        Me.webaddresstext.Size = New System.Drawing.Size(208, 22)
        Me.webaddresstext.Text = "http://"
        'Button1 
        Me.Button1.Location = New System.Drawing.Point(216, 0)
        Me.Button1.Size = New System.Drawing.Size(24, 24)
        Me.Button1.Text = "X"
        'Wait 
        Me.Wait.BackColor = System.Drawing.Color.Transparent
        Me.Wait.Controls.Add(Me.PictureBox2)
        Me.Wait.Location = New System.Drawing.Point(192, 224)
        Me.Wait.Size = New System.Drawing.Size(32, 32)
        Me.Wait.Visible = False
        'PictureBox2 
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        'Panel3 
        Me.Panel3.Controls.Add(Me.dgHistory)
        Me.Panel3.Location = New System.Drawing.Point(832, 32)
        Me.Panel3.Size = New System.Drawing.Size(240, 272)
        'dgHistory 
        Me.dgHistory.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.dgHistory.Size = New System.Drawing.Size(240, 272)
        Me.dgHistory.Text = "DataGrid1"
        'DataGridTextBoxColumn1 
        Me.DataGridTextBoxColumn1.HeaderText = "URL"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 150
        'DataGridTextBoxColumn2 
        Me.DataGridTextBoxColumn2.HeaderText = "Create Date"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 75
        'Form1 
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ClientSize = New System.Drawing.Size(1208, 641)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Wait)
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
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblURL)
        Me.Controls.Add(Me.HtmlViewer1)
        Me.Menu = Me.MainMenu1
        Me.Text = "PBrowse 6.0"

    End Sub

End Class
