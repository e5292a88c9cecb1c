<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Account
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.TextBoxUserName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxEmail = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBoxLocation = New System.Windows.Forms.ComboBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "X Close"
        '
        'TextBoxUserName
        '
        Me.TextBoxUserName.Enabled = False
        Me.TextBoxUserName.Location = New System.Drawing.Point(73, 5)
        Me.TextBoxUserName.MaxLength = 15
        Me.TextBoxUserName.Name = "TextBoxUserName"
        Me.TextBoxUserName.Size = New System.Drawing.Size(141, 21)
        Me.TextBoxUserName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 20)
        Me.Label1.Text = "UserName"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(73, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 20)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Change"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(73, 89)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 20)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Change"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 20)
        Me.Label2.Text = "Email"
        '
        'TextBoxEmail
        '
        Me.TextBoxEmail.Enabled = False
        Me.TextBoxEmail.Location = New System.Drawing.Point(73, 62)
        Me.TextBoxEmail.MaxLength = 300
        Me.TextBoxEmail.Name = "TextBoxEmail"
        Me.TextBoxEmail.Size = New System.Drawing.Size(141, 21)
        Me.TextBoxEmail.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 20)
        Me.Label3.Text = "Country"
        '
        'ComboBoxLocation
        '
        Me.ComboBoxLocation.Enabled = False
        Me.ComboBoxLocation.Items.Add("AFGHANISTAN")
        Me.ComboBoxLocation.Items.Add("ALAND ISLANDS")
        Me.ComboBoxLocation.Items.Add("ALBANIA")
        Me.ComboBoxLocation.Items.Add("ALGERIA ")
        Me.ComboBoxLocation.Items.Add("AMERICAN SAMOA ")
        Me.ComboBoxLocation.Items.Add("ANDORRA")
        Me.ComboBoxLocation.Items.Add("ANGOLA ")
        Me.ComboBoxLocation.Items.Add("ANGUILLA ")
        Me.ComboBoxLocation.Items.Add("ANTARCTICA ")
        Me.ComboBoxLocation.Items.Add("ANTIGUA AND BARBUDA")
        Me.ComboBoxLocation.Items.Add("ARGENTINA")
        Me.ComboBoxLocation.Items.Add("ARMENIA")
        Me.ComboBoxLocation.Items.Add("ARUBA")
        Me.ComboBoxLocation.Items.Add("AUSTRALIA")
        Me.ComboBoxLocation.Items.Add("AUSTRIA")
        Me.ComboBoxLocation.Items.Add("AZERBAIJAN     ")
        Me.ComboBoxLocation.Items.Add("BAHAMAS")
        Me.ComboBoxLocation.Items.Add("BAHRAIN")
        Me.ComboBoxLocation.Items.Add("BANGLADESH")
        Me.ComboBoxLocation.Items.Add("BARBADOS")
        Me.ComboBoxLocation.Items.Add("BELARUS")
        Me.ComboBoxLocation.Items.Add("BELGIUM")
        Me.ComboBoxLocation.Items.Add("BELIZE")
        Me.ComboBoxLocation.Items.Add("BENIN")
        Me.ComboBoxLocation.Items.Add("BERMUDA")
        Me.ComboBoxLocation.Items.Add("BHUTAN")
        Me.ComboBoxLocation.Items.Add("BOLIVIA")
        Me.ComboBoxLocation.Items.Add("BOSNIA AND HERZEGOVINA  ")
        Me.ComboBoxLocation.Items.Add("BOTSWANA")
        Me.ComboBoxLocation.Items.Add("BOUVET ISLAND")
        Me.ComboBoxLocation.Items.Add("BRAZIL")
        Me.ComboBoxLocation.Items.Add("BRITISH INDIAN OCEAN TERRITORY")
        Me.ComboBoxLocation.Items.Add("BRUNEI DARUSSALAM")
        Me.ComboBoxLocation.Items.Add("BULGARIA")
        Me.ComboBoxLocation.Items.Add("BURKINA FASO")
        Me.ComboBoxLocation.Items.Add("BURUNDI ")
        Me.ComboBoxLocation.Items.Add("CAMBODIA")
        Me.ComboBoxLocation.Items.Add("CAMEROON")
        Me.ComboBoxLocation.Items.Add("CANADA")
        Me.ComboBoxLocation.Items.Add("CAPE VERDE")
        Me.ComboBoxLocation.Items.Add("CAYMAN ISLANDS")
        Me.ComboBoxLocation.Items.Add("CENTRAL AFRICAN REPUBLIC")
        Me.ComboBoxLocation.Items.Add("CHAD")
        Me.ComboBoxLocation.Items.Add("CHILE")
        Me.ComboBoxLocation.Items.Add("CHINA")
        Me.ComboBoxLocation.Items.Add("CHRISTMAS ISLAND")
        Me.ComboBoxLocation.Items.Add("COCOS (KEELING) ISLANDS")
        Me.ComboBoxLocation.Items.Add("COLOMBIA")
        Me.ComboBoxLocation.Items.Add("CONGO")
        Me.ComboBoxLocation.Items.Add("CONGO, REPUBLIC")
        Me.ComboBoxLocation.Items.Add("COOK ISLANDS")
        Me.ComboBoxLocation.Items.Add("COSTA RICA")
        Me.ComboBoxLocation.Items.Add("CÔTE D'IVOIRE")
        Me.ComboBoxLocation.Items.Add("CROATIA")
        Me.ComboBoxLocation.Items.Add("CUBA")
        Me.ComboBoxLocation.Items.Add("CYPRUS")
        Me.ComboBoxLocation.Items.Add("CZECH REPUBLIC    ")
        Me.ComboBoxLocation.Items.Add("DENMARK")
        Me.ComboBoxLocation.Items.Add("DJIBOUTI")
        Me.ComboBoxLocation.Items.Add("DOMINICA")
        Me.ComboBoxLocation.Items.Add("DOMINICAN REPUBLIC    ")
        Me.ComboBoxLocation.Items.Add("ECUADOR")
        Me.ComboBoxLocation.Items.Add("EGYPT")
        Me.ComboBoxLocation.Items.Add("EL SALVADOR")
        Me.ComboBoxLocation.Items.Add("EQUATORIAL GUINEA")
        Me.ComboBoxLocation.Items.Add("ERITREA")
        Me.ComboBoxLocation.Items.Add("ESTONIA")
        Me.ComboBoxLocation.Items.Add("ETHIOPIA")
        Me.ComboBoxLocation.Items.Add("FALKLAND ISLANDS")
        Me.ComboBoxLocation.Items.Add("FAROE ISLANDS")
        Me.ComboBoxLocation.Items.Add("FIJI")
        Me.ComboBoxLocation.Items.Add("FINLAND")
        Me.ComboBoxLocation.Items.Add("FRANCE")
        Me.ComboBoxLocation.Items.Add("FRENCH GUIANA")
        Me.ComboBoxLocation.Items.Add("FRENCH POLYNESIA")
        Me.ComboBoxLocation.Items.Add("GABON")
        Me.ComboBoxLocation.Items.Add("GAMBIA")
        Me.ComboBoxLocation.Items.Add("GEORGIA")
        Me.ComboBoxLocation.Items.Add("GERMANY")
        Me.ComboBoxLocation.Items.Add("GHANA")
        Me.ComboBoxLocation.Items.Add("GIBRALTAR")
        Me.ComboBoxLocation.Items.Add("GREECE")
        Me.ComboBoxLocation.Items.Add("GREENLAND")
        Me.ComboBoxLocation.Items.Add("GRENADA")
        Me.ComboBoxLocation.Items.Add("GUADELOUPE")
        Me.ComboBoxLocation.Items.Add("GUAM")
        Me.ComboBoxLocation.Items.Add("GUATEMALA")
        Me.ComboBoxLocation.Items.Add("GUERNSEY")
        Me.ComboBoxLocation.Items.Add("GUINEA")
        Me.ComboBoxLocation.Items.Add("GUYANA    ")
        Me.ComboBoxLocation.Items.Add("HAITI ")
        Me.ComboBoxLocation.Items.Add("HONDURAS")
        Me.ComboBoxLocation.Items.Add("HONG KONG")
        Me.ComboBoxLocation.Items.Add("HUNGARY")
        Me.ComboBoxLocation.Items.Add("ICELAND")
        Me.ComboBoxLocation.Items.Add("INDIA")
        Me.ComboBoxLocation.Items.Add("INDONESIA")
        Me.ComboBoxLocation.Items.Add("IRAN")
        Me.ComboBoxLocation.Items.Add("IRAQ")
        Me.ComboBoxLocation.Items.Add("IRELAND")
        Me.ComboBoxLocation.Items.Add("ISLE OF MAN")
        Me.ComboBoxLocation.Items.Add("ISRAEL")
        Me.ComboBoxLocation.Items.Add("ITALY ")
        Me.ComboBoxLocation.Items.Add("JAMAICA")
        Me.ComboBoxLocation.Items.Add("JAPAN")
        Me.ComboBoxLocation.Items.Add("JERSEY")
        Me.ComboBoxLocation.Items.Add("JORDAN   ")
        Me.ComboBoxLocation.Items.Add("KAZAKHSTAN")
        Me.ComboBoxLocation.Items.Add("KENYA")
        Me.ComboBoxLocation.Items.Add("KIRIBATI")
        Me.ComboBoxLocation.Items.Add("KOREA, SOUTH")
        Me.ComboBoxLocation.Items.Add("KOREA, NORTH")
        Me.ComboBoxLocation.Items.Add("KUWAIT")
        Me.ComboBoxLocation.Items.Add("KYRGYZSTAN")
        Me.ComboBoxLocation.Items.Add("LAO")
        Me.ComboBoxLocation.Items.Add("LATVIA")
        Me.ComboBoxLocation.Items.Add("LEBANON")
        Me.ComboBoxLocation.Items.Add("LESOTHO")
        Me.ComboBoxLocation.Items.Add("LIBERIA")
        Me.ComboBoxLocation.Items.Add("LIBYA")
        Me.ComboBoxLocation.Items.Add("LIECHTENSTEIN")
        Me.ComboBoxLocation.Items.Add("LITHUANIA")
        Me.ComboBoxLocation.Items.Add("LUXEMBOURG")
        Me.ComboBoxLocation.Items.Add("MACAO")
        Me.ComboBoxLocation.Items.Add("MACEDONIA")
        Me.ComboBoxLocation.Items.Add("MADAGASCAR")
        Me.ComboBoxLocation.Items.Add("MALAWI")
        Me.ComboBoxLocation.Items.Add("MALAYSIA")
        Me.ComboBoxLocation.Items.Add("MALDIVES")
        Me.ComboBoxLocation.Items.Add("MALI")
        Me.ComboBoxLocation.Items.Add("MALTA ")
        Me.ComboBoxLocation.Items.Add("MARSHALL ISLANDS")
        Me.ComboBoxLocation.Items.Add("MARTINIQUE")
        Me.ComboBoxLocation.Items.Add("MAURITANIA")
        Me.ComboBoxLocation.Items.Add("MAURITIUS")
        Me.ComboBoxLocation.Items.Add("MAYOTTE")
        Me.ComboBoxLocation.Items.Add("MEXICO")
        Me.ComboBoxLocation.Items.Add("MICRONESIA")
        Me.ComboBoxLocation.Items.Add("MOLDOVA")
        Me.ComboBoxLocation.Items.Add("MONACO")
        Me.ComboBoxLocation.Items.Add("MONGOLIA")
        Me.ComboBoxLocation.Items.Add("MONTENEGRO")
        Me.ComboBoxLocation.Items.Add("MONTSERRAT")
        Me.ComboBoxLocation.Items.Add("MOROCCO")
        Me.ComboBoxLocation.Items.Add("MOZAMBIQUE")
        Me.ComboBoxLocation.Items.Add("MYANMAR  ")
        Me.ComboBoxLocation.Items.Add("NAMIBIA")
        Me.ComboBoxLocation.Items.Add("NAURU")
        Me.ComboBoxLocation.Items.Add("NEPAL")
        Me.ComboBoxLocation.Items.Add("NETHERLANDS")
        Me.ComboBoxLocation.Items.Add("NETHERLANDS ANTILLES")
        Me.ComboBoxLocation.Items.Add("NEW CALEDONIA")
        Me.ComboBoxLocation.Items.Add("NEW ZEALAND")
        Me.ComboBoxLocation.Items.Add("NICARAGUA")
        Me.ComboBoxLocation.Items.Add("NIGER")
        Me.ComboBoxLocation.Items.Add("NIGERIA")
        Me.ComboBoxLocation.Items.Add("NIUE")
        Me.ComboBoxLocation.Items.Add("NORFOLK ISLAND")
        Me.ComboBoxLocation.Items.Add("NORTHERN MARIANA ISLANDS")
        Me.ComboBoxLocation.Items.Add("NORWAY")
        Me.ComboBoxLocation.Items.Add("OMAN   ")
        Me.ComboBoxLocation.Items.Add("PAKISTAN")
        Me.ComboBoxLocation.Items.Add("PALAU")
        Me.ComboBoxLocation.Items.Add("PALESTINE")
        Me.ComboBoxLocation.Items.Add("PANAMA")
        Me.ComboBoxLocation.Items.Add("PAPUA NEW GUINEA")
        Me.ComboBoxLocation.Items.Add("PARAGUAY")
        Me.ComboBoxLocation.Items.Add("PERU")
        Me.ComboBoxLocation.Items.Add("PHILIPPINES")
        Me.ComboBoxLocation.Items.Add("PITCAIRN")
        Me.ComboBoxLocation.Items.Add("POLAND")
        Me.ComboBoxLocation.Items.Add("PORTUGAL")
        Me.ComboBoxLocation.Items.Add("PUERTO RICO    ")
        Me.ComboBoxLocation.Items.Add("QATAR  ")
        Me.ComboBoxLocation.Items.Add("RÉUNION")
        Me.ComboBoxLocation.Items.Add("ROMANIA")
        Me.ComboBoxLocation.Items.Add("RUSSIAN FEDERATION")
        Me.ComboBoxLocation.Items.Add("RWANDA    ")
        Me.ComboBoxLocation.Items.Add("SAINT HELENA")
        Me.ComboBoxLocation.Items.Add("SAINT KITTS AND NEVIS")
        Me.ComboBoxLocation.Items.Add("SAINT LUCIA")
        Me.ComboBoxLocation.Items.Add("SAINT MARTIN")
        Me.ComboBoxLocation.Items.Add("SAINT VINCENT")
        Me.ComboBoxLocation.Items.Add("SAMOA")
        Me.ComboBoxLocation.Items.Add("SAN MARINO")
        Me.ComboBoxLocation.Items.Add("SAO TOME AND PRINCIPE")
        Me.ComboBoxLocation.Items.Add("SAUDI ARABIA")
        Me.ComboBoxLocation.Items.Add("SENEGAL")
        Me.ComboBoxLocation.Items.Add("SERBIA")
        Me.ComboBoxLocation.Items.Add("SEYCHELLES")
        Me.ComboBoxLocation.Items.Add("SIERRA LEONE")
        Me.ComboBoxLocation.Items.Add("SINGAPORE")
        Me.ComboBoxLocation.Items.Add("SLOVAKIA")
        Me.ComboBoxLocation.Items.Add("SLOVENIA")
        Me.ComboBoxLocation.Items.Add("SOLOMON ISLANDS")
        Me.ComboBoxLocation.Items.Add("SOUTH AFRICA  ")
        Me.ComboBoxLocation.Items.Add("SPAIN")
        Me.ComboBoxLocation.Items.Add("SRI LANKA")
        Me.ComboBoxLocation.Items.Add("SUDAN")
        Me.ComboBoxLocation.Items.Add("SURINAME")
        Me.ComboBoxLocation.Items.Add("SVALBARD AND JAN MAYEN")
        Me.ComboBoxLocation.Items.Add("SWAZILAND")
        Me.ComboBoxLocation.Items.Add("SWEDEN")
        Me.ComboBoxLocation.Items.Add("SWITZERLAND")
        Me.ComboBoxLocation.Items.Add("SYRIA")
        Me.ComboBoxLocation.Items.Add("TAIWAN")
        Me.ComboBoxLocation.Items.Add("TAJIKISTAN")
        Me.ComboBoxLocation.Items.Add("TANZANIA")
        Me.ComboBoxLocation.Items.Add("THAILAND")
        Me.ComboBoxLocation.Items.Add("TIMOR-LESTE")
        Me.ComboBoxLocation.Items.Add("TOGO")
        Me.ComboBoxLocation.Items.Add("TOKELAU")
        Me.ComboBoxLocation.Items.Add("TONGA  TO  ")
        Me.ComboBoxLocation.Items.Add("TRINIDAD AND TOBAGO")
        Me.ComboBoxLocation.Items.Add("TUNISIA")
        Me.ComboBoxLocation.Items.Add("TURKEY")
        Me.ComboBoxLocation.Items.Add("TURKMENISTAN")
        Me.ComboBoxLocation.Items.Add("TURKS AND CAICOS ISLANDS")
        Me.ComboBoxLocation.Items.Add("TUVALU  ")
        Me.ComboBoxLocation.Items.Add("UGANDA")
        Me.ComboBoxLocation.Items.Add("UKRAINE")
        Me.ComboBoxLocation.Items.Add("UNITED ARAB EMIRATES")
        Me.ComboBoxLocation.Items.Add("UNITED KINGDOM")
        Me.ComboBoxLocation.Items.Add("UNITED STATES")
        Me.ComboBoxLocation.Items.Add("URUGUAY")
        Me.ComboBoxLocation.Items.Add("UZBEKISTAN  ")
        Me.ComboBoxLocation.Items.Add("VANUATU")
        Me.ComboBoxLocation.Items.Add("VATICAN CITY STATE")
        Me.ComboBoxLocation.Items.Add("VENEZUELA")
        Me.ComboBoxLocation.Items.Add("VIETNAM")
        Me.ComboBoxLocation.Items.Add("VIRGIN ISLANDS  ")
        Me.ComboBoxLocation.Items.Add("WALLIS AND FUTUNA")
        Me.ComboBoxLocation.Items.Add("WESTERN SAHARA  ")
        Me.ComboBoxLocation.Items.Add("YEMEN ")
        Me.ComboBoxLocation.Items.Add("ZAMBIA")
        Me.ComboBoxLocation.Items.Add("ZIMBABWE")
        Me.ComboBoxLocation.Location = New System.Drawing.Point(73, 120)
        Me.ComboBoxLocation.Name = "ComboBoxLocation"
        Me.ComboBoxLocation.Size = New System.Drawing.Size(141, 22)
        Me.ComboBoxLocation.TabIndex = 15
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(73, 148)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 20)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "Change"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(17, 198)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(207, 156)
        Me.ListBox1.TabIndex = 1
        Me.ListBox1.Visible = False
        '
        'Account
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(239, 374)
        Me.ControlBox = False
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ComboBoxLocation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxEmail)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxUserName)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "Account"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents TextBoxUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
End Class
