<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivationWizard
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivationWizard))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.ProductEditionLabel = New System.Windows.Forms.Label()
        Me.ProdTitleLabel = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GreetingLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProdKeyTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage8 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.USNameTextBox = New System.Windows.Forms.TextBox()
        Me.UFNameTextBox = New System.Windows.Forms.TextBox()
        Me.UEmailTextBox = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TelephoneRadioButton = New System.Windows.Forms.RadioButton()
        Me.InternetRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.WarningConLabel = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PrefixTextBox = New System.Windows.Forms.TextBox()
        Me.ActivationCodeTextBox = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.QuoteNoTextBox = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage6 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.TabPage7 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LicInfoListView = New System.Windows.Forms.ListView()
        Me.TabPage9 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ResetTextBox = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.UniqueKeyTextBox = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ResetTrialButton = New System.Windows.Forms.Button()
        Me.CancellButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ActivationLabel = New System.Windows.Forms.Label()
        Me.ProductTitleLabel = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(453, 402)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(453, 402)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TabControl2
        '
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(468, 74)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(0, 288)
        Me.TabControl2.TabIndex = 8
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage3})
        Me.TabControl2.TextTips = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.WebBrowser1)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(0, 263)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Title = "XML in Query Result"
        Me.TabPage3.ToolTip = "Page"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(20, 263)
        Me.WebBrowser1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(457, 74)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(11, 288)
        Me.Panel3.TabIndex = 6
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Location = New System.Drawing.Point(0, 74)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(457, 288)
        Me.TabControl1.TabIndex = 4
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage8, Me.TabPage2, Me.TabPage4, Me.TabPage5, Me.TabPage6, Me.TabPage7, Me.TabPage9})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.WarningLabel)
        Me.TabPage1.Controls.Add(Me.ProductEditionLabel)
        Me.TabPage1.Controls.Add(Me.ProdTitleLabel)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.GreetingLabel)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.ProdKeyTextBox)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(455, 286)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "KeyInput"
        Me.TabPage1.ToolTip = "Page"
        '
        'WarningLabel
        '
        Me.WarningLabel.AutoSize = True
        Me.WarningLabel.BackColor = System.Drawing.Color.LightYellow
        Me.WarningLabel.Location = New System.Drawing.Point(153, 125)
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.Size = New System.Drawing.Size(72, 13)
        Me.WarningLabel.TabIndex = 15
        Me.WarningLabel.Text = "WarningLabel"
        '
        'ProductEditionLabel
        '
        Me.ProductEditionLabel.AutoSize = True
        Me.ProductEditionLabel.BackColor = System.Drawing.Color.White
        Me.ProductEditionLabel.Location = New System.Drawing.Point(153, 70)
        Me.ProductEditionLabel.Name = "ProductEditionLabel"
        Me.ProductEditionLabel.Size = New System.Drawing.Size(61, 13)
        Me.ProductEditionLabel.TabIndex = 14
        Me.ProductEditionLabel.Text = "ProdEdition"
        '
        'ProdTitleLabel
        '
        Me.ProdTitleLabel.AutoSize = True
        Me.ProdTitleLabel.BackColor = System.Drawing.Color.White
        Me.ProdTitleLabel.Location = New System.Drawing.Point(153, 42)
        Me.ProdTitleLabel.Name = "ProdTitleLabel"
        Me.ProdTitleLabel.Size = New System.Drawing.Size(49, 13)
        Me.ProdTitleLabel.TabIndex = 13
        Me.ProdTitleLabel.Text = "ProdTitle"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(64, 42)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Product Title:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(64, 98)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 13)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "Product Key:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(64, 70)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Product Edition:"
        '
        'GreetingLabel
        '
        Me.GreetingLabel.Location = New System.Drawing.Point(11, 9)
        Me.GreetingLabel.Name = "GreetingLabel"
        Me.GreetingLabel.Size = New System.Drawing.Size(427, 19)
        Me.GreetingLabel.TabIndex = 7
        Me.GreetingLabel.Text = "Thank you for installing"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(35, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(262, 78)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 162)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(307, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Should you have any enquiries, please contact BRADANOR:"
        '
        'ProdKeyTextBox
        '
        Me.ProdKeyTextBox.Location = New System.Drawing.Point(152, 95)
        Me.ProdKeyTextBox.Name = "ProdKeyTextBox"
        Me.ProdKeyTextBox.Size = New System.Drawing.Size(234, 21)
        Me.ProdKeyTextBox.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Label25)
        Me.TabPage8.Controls.Add(Me.USNameTextBox)
        Me.TabPage8.Controls.Add(Me.UFNameTextBox)
        Me.TabPage8.Controls.Add(Me.UEmailTextBox)
        Me.TabPage8.Controls.Add(Me.Label24)
        Me.TabPage8.Controls.Add(Me.Label23)
        Me.TabPage8.Controls.Add(Me.Label22)
        Me.TabPage8.Controls.Add(Me.Label21)
        Me.TabPage8.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage8.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage8.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage8.Location = New System.Drawing.Point(1, 1)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage8.Selected = False
        Me.TabPage8.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage8.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage8.Size = New System.Drawing.Size(455, 286)
        Me.TabPage8.TabIndex = 11
        Me.TabPage8.Title = "UserDetailsInput"
        Me.TabPage8.ToolTip = "Page"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.LightYellow
        Me.Label25.Location = New System.Drawing.Point(145, 128)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(44, 13)
        Me.Label25.TabIndex = 16
        Me.Label25.Text = "Label25"
        '
        'USNameTextBox
        '
        Me.USNameTextBox.Location = New System.Drawing.Point(148, 95)
        Me.USNameTextBox.Name = "USNameTextBox"
        Me.USNameTextBox.Size = New System.Drawing.Size(153, 21)
        Me.USNameTextBox.TabIndex = 6
        '
        'UFNameTextBox
        '
        Me.UFNameTextBox.Location = New System.Drawing.Point(148, 67)
        Me.UFNameTextBox.Name = "UFNameTextBox"
        Me.UFNameTextBox.Size = New System.Drawing.Size(153, 21)
        Me.UFNameTextBox.TabIndex = 5
        '
        'UEmailTextBox
        '
        Me.UEmailTextBox.Location = New System.Drawing.Point(148, 39)
        Me.UEmailTextBox.Name = "UEmailTextBox"
        Me.UEmailTextBox.Size = New System.Drawing.Size(153, 21)
        Me.UEmailTextBox.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(64, 98)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "Surname:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(64, 70)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "First name:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(64, 42)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Email address:"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(11, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(427, 15)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Please, enter user details below."
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.TelephoneRadioButton)
        Me.TabPage2.Controls.Add(Me.InternetRadioButton)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 1)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(455, 286)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Start"
        Me.TabPage2.ToolTip = "Page"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(11, 242)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(427, 31)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Please, make sure Internet connection is established before proceeding over the In" & _
            "ternet."
        '
        'TelephoneRadioButton
        '
        Me.TelephoneRadioButton.AutoSize = True
        Me.TelephoneRadioButton.Location = New System.Drawing.Point(35, 147)
        Me.TelephoneRadioButton.Name = "TelephoneRadioButton"
        Me.TelephoneRadioButton.Size = New System.Drawing.Size(88, 17)
        Me.TelephoneRadioButton.TabIndex = 3
        Me.TelephoneRadioButton.TabStop = True
        Me.TelephoneRadioButton.Text = "By telephone"
        Me.TelephoneRadioButton.UseVisualStyleBackColor = True
        '
        'InternetRadioButton
        '
        Me.InternetRadioButton.AutoSize = True
        Me.InternetRadioButton.Location = New System.Drawing.Point(35, 128)
        Me.InternetRadioButton.Name = "InternetRadioButton"
        Me.InternetRadioButton.Size = New System.Drawing.Size(189, 17)
        Me.InternetRadioButton.TabIndex = 2
        Me.InternetRadioButton.TabStop = True
        Me.InternetRadioButton.Text = "Over the Internet (recommended)"
        Me.InternetRadioButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "What activation method would you like?"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(427, 32)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Please, activate the product. This wizard will guide you through the activation pr" & _
            "ocess."
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.WarningConLabel)
        Me.TabPage4.Controls.Add(Me.ProgressBar1)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 1)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(455, 286)
        Me.TabPage4.TabIndex = 7
        Me.TabPage4.Title = "InternetProcess"
        Me.TabPage4.ToolTip = "Page"
        '
        'WarningConLabel
        '
        Me.WarningConLabel.AutoSize = True
        Me.WarningConLabel.BackColor = System.Drawing.Color.LightYellow
        Me.WarningConLabel.Location = New System.Drawing.Point(11, 54)
        Me.WarningConLabel.Name = "WarningConLabel"
        Me.WarningConLabel.Size = New System.Drawing.Size(127, 13)
        Me.WarningConLabel.TabIndex = 2
        Me.WarningConLabel.Text = "Internet is disconnected."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(14, 31)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(424, 10)
        Me.ProgressBar1.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Connecting..."
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label16)
        Me.TabPage5.Controls.Add(Me.PrefixTextBox)
        Me.TabPage5.Controls.Add(Me.ActivationCodeTextBox)
        Me.TabPage5.Controls.Add(Me.Label14)
        Me.TabPage5.Controls.Add(Me.QuoteNoTextBox)
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.Label8)
        Me.TabPage5.Controls.Add(Me.Label7)
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 1)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.Selected = False
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(455, 286)
        Me.TabPage5.TabIndex = 8
        Me.TabPage5.Title = "TelephoneProcess"
        Me.TabPage5.ToolTip = "Page"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.LightYellow
        Me.Label16.Location = New System.Drawing.Point(72, 226)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(229, 13)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Activation Code is not valid. Please, try again."
        '
        'PrefixTextBox
        '
        Me.PrefixTextBox.Location = New System.Drawing.Point(75, 192)
        Me.PrefixTextBox.MaxLength = 2
        Me.PrefixTextBox.Name = "PrefixTextBox"
        Me.PrefixTextBox.Size = New System.Drawing.Size(26, 21)
        Me.PrefixTextBox.TabIndex = 10
        '
        'ActivationCodeTextBox
        '
        Me.ActivationCodeTextBox.Location = New System.Drawing.Point(109, 192)
        Me.ActivationCodeTextBox.Name = "ActivationCodeTextBox"
        Me.ActivationCodeTextBox.Size = New System.Drawing.Size(175, 21)
        Me.ActivationCodeTextBox.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(72, 136)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Quote Number:"
        '
        'QuoteNoTextBox
        '
        Me.QuoteNoTextBox.Location = New System.Drawing.Point(159, 133)
        Me.QuoteNoTextBox.Name = "QuoteNoTextBox"
        Me.QuoteNoTextBox.ReadOnly = True
        Me.QuoteNoTextBox.Size = New System.Drawing.Size(182, 21)
        Me.QuoteNoTextBox.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(72, 172)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(212, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Enter your Product Activation Code below."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(72, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(220, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "When prompted, provide the quote number."
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(72, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(366, 71)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Please, call the BRADANOR Product Management Division using the number below." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            " & _
            "   Phone: 1300 555 010" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "               Inter" & _
            "national: +61 2 5550 0199"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 172)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Step 3:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(11, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Step 2:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Step 1:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(389, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Follow the steps below to activate your product over the telephone."
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.ResultLabel)
        Me.TabPage6.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Location = New System.Drawing.Point(1, 1)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage6.Selected = False
        Me.TabPage6.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Size = New System.Drawing.Size(455, 286)
        Me.TabPage6.TabIndex = 9
        Me.TabPage6.Title = "End"
        Me.TabPage6.ToolTip = "Page"
        '
        'ResultLabel
        '
        Me.ResultLabel.Location = New System.Drawing.Point(11, 9)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Size = New System.Drawing.Size(427, 240)
        Me.ResultLabel.TabIndex = 0
        Me.ResultLabel.Text = "ResultLabel"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label20)
        Me.TabPage7.Controls.Add(Me.Label19)
        Me.TabPage7.Controls.Add(Me.LicInfoListView)
        Me.TabPage7.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Location = New System.Drawing.Point(1, 1)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage7.Selected = False
        Me.TabPage7.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Size = New System.Drawing.Size(455, 286)
        Me.TabPage7.TabIndex = 10
        Me.TabPage7.Title = "MultiLic"
        Me.TabPage7.ToolTip = "Page"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.LightYellow
        Me.Label20.Location = New System.Drawing.Point(11, 310)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Message"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(11, 9)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(427, 45)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Multiple Licenses are available." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please" & _
            " choose one below."
        '
        'LicInfoListView
        '
        Me.LicInfoListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LicInfoListView.Location = New System.Drawing.Point(11, 57)
        Me.LicInfoListView.Name = "LicInfoListView"
        Me.LicInfoListView.Size = New System.Drawing.Size(428, 205)
        Me.LicInfoListView.TabIndex = 3
        Me.LicInfoListView.UseCompatibleStateImageBehavior = False
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Label32)
        Me.TabPage9.Controls.Add(Me.ResetButton)
        Me.TabPage9.Controls.Add(Me.Label31)
        Me.TabPage9.Controls.Add(Me.ResetTextBox)
        Me.TabPage9.Controls.Add(Me.Label30)
        Me.TabPage9.Controls.Add(Me.UniqueKeyTextBox)
        Me.TabPage9.Controls.Add(Me.Label29)
        Me.TabPage9.Controls.Add(Me.Label28)
        Me.TabPage9.Controls.Add(Me.Label27)
        Me.TabPage9.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage9.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage9.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage9.Location = New System.Drawing.Point(1, 1)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage9.Selected = False
        Me.TabPage9.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage9.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage9.Size = New System.Drawing.Size(455, 286)
        Me.TabPage9.TabIndex = 12
        Me.TabPage9.Title = "ResetTrial"
        Me.TabPage9.ToolTip = "Page"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.LightYellow
        Me.Label32.Location = New System.Drawing.Point(147, 219)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(44, 13)
        Me.Label32.TabIndex = 17
        Me.Label32.Text = "Label32"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(292, 162)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(65, 48)
        Me.ResetButton.TabIndex = 13
        Me.ResetButton.Text = "Reset"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(74, 192)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(67, 13)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Reset Code:"
        '
        'ResetTextBox
        '
        Me.ResetTextBox.Location = New System.Drawing.Point(145, 189)
        Me.ResetTextBox.Name = "ResetTextBox"
        Me.ResetTextBox.Size = New System.Drawing.Size(136, 21)
        Me.ResetTextBox.TabIndex = 11
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(74, 165)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(65, 13)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "Unique Key:"
        '
        'UniqueKeyTextBox
        '
        Me.UniqueKeyTextBox.Location = New System.Drawing.Point(145, 162)
        Me.UniqueKeyTextBox.Name = "UniqueKeyTextBox"
        Me.UniqueKeyTextBox.ReadOnly = True
        Me.UniqueKeyTextBox.Size = New System.Drawing.Size(136, 21)
        Me.UniqueKeyTextBox.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(11, 132)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(260, 13)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "In some cases an extension of trial period is allowed."
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(109, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(248, 80)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = resources.GetString("Label28.Text")
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(11, 9)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(326, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Have you run out of trial period? Contact BRADANOR Business Systems."
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.ResetTrialButton)
        Me.Panel2.Controls.Add(Me.CancellButton)
        Me.Panel2.Controls.Add(Me.BackButton)
        Me.Panel2.Controls.Add(Me.NextButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 362)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(453, 40)
        Me.Panel2.TabIndex = 4
        '
        'ResetTrialButton
        '
        Me.ResetTrialButton.Location = New System.Drawing.Point(15, 9)
        Me.ResetTrialButton.Name = "ResetTrialButton"
        Me.ResetTrialButton.Size = New System.Drawing.Size(104, 24)
        Me.ResetTrialButton.TabIndex = 17
        Me.ResetTrialButton.Text = "Reset Trial Period"
        Me.ResetTrialButton.UseVisualStyleBackColor = True
        '
        'CancellButton
        '
        Me.CancellButton.Location = New System.Drawing.Point(376, 9)
        Me.CancellButton.Name = "CancellButton"
        Me.CancellButton.Size = New System.Drawing.Size(66, 24)
        Me.CancellButton.TabIndex = 2
        Me.CancellButton.Text = "Cancel"
        Me.CancellButton.UseVisualStyleBackColor = True
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(232, 9)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(66, 24)
        Me.BackButton.TabIndex = 1
        Me.BackButton.Text = "&Back"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(304, 9)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(66, 24)
        Me.NextButton.TabIndex = 0
        Me.NextButton.Text = "&Next"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.ActivationLabel)
        Me.Panel1.Controls.Add(Me.ProductTitleLabel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(453, 74)
        Me.Panel1.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(392, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'ActivationLabel
        '
        Me.ActivationLabel.AutoSize = True
        Me.ActivationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActivationLabel.Location = New System.Drawing.Point(12, 52)
        Me.ActivationLabel.Name = "ActivationLabel"
        Me.ActivationLabel.Size = New System.Drawing.Size(90, 13)
        Me.ActivationLabel.TabIndex = 1
        Me.ActivationLabel.Text = "Activation Wizard"
        '
        'ProductTitleLabel
        '
        Me.ProductTitleLabel.AutoSize = True
        Me.ProductTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductTitleLabel.Location = New System.Drawing.Point(12, 9)
        Me.ProductTitleLabel.Name = "ProductTitleLabel"
        Me.ProductTitleLabel.Size = New System.Drawing.Size(45, 13)
        Me.ProductTitleLabel.TabIndex = 0
        Me.ProductTitleLabel.Text = "Label1"
        '
        'Timer1
        '
        '
        'Timer2
        '
        '
        'frmActivationWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 402)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmActivationWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmActivationWizard"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ActivationLabel As System.Windows.Forms.Label
    Friend WithEvents ProductTitleLabel As System.Windows.Forms.Label
    Friend WithEvents CancellButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents ProdKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GreetingLabel As System.Windows.Forms.Label
    Friend WithEvents TelephoneRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InternetRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents WarningConLabel As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ResultLabel As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents QuoteNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ActivationCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrefixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ProductEditionLabel As System.Windows.Forms.Label
    Friend WithEvents ProdTitleLabel As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabPage7 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LicInfoListView As System.Windows.Forms.ListView
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TabPage8 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents USNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UFNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TabPage9 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ResetTrialButton As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents UniqueKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
End Class
