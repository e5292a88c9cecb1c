<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class register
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
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.LabelUsername = New System.Windows.Forms.Label
        Me.TextBoxUserName = New System.Windows.Forms.TextBox
        Me.LabelUsernameDesc = New System.Windows.Forms.Label
        Me.LabelEmail = New System.Windows.Forms.Label
        Me.TextBoxemail = New System.Windows.Forms.TextBox
        Me.LabelCountry = New System.Windows.Forms.Label
        Me.Labelstatus = New System.Windows.Forms.Label
        Me.LabelEmailDesc = New System.Windows.Forms.Label
        Me.ComboBoxLocation = New System.Windows.Forms.ComboBox
        Me.LabelAge = New System.Windows.Forms.Label
        Me.ComboBoxAge = New System.Windows.Forms.ComboBox
        Me.RadioButtonMale = New System.Windows.Forms.RadioButton
        Me.Radiobuttonfemale = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Cancel"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "OK"
        '
        'LabelUsername
        '
        Me.LabelUsername.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.LabelUsername.Location = New System.Drawing.Point(4, 5)
        Me.LabelUsername.Name = "LabelUsername"
        Me.LabelUsername.Size = New System.Drawing.Size(230, 14)
        Me.LabelUsername.Text = "User Name ( 4 - 15 chrs )"
        '
        'TextBoxUserName
        '
        Me.TextBoxUserName.BackColor = System.Drawing.Color.AliceBlue
        Me.TextBoxUserName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TextBoxUserName.Location = New System.Drawing.Point(4, 22)
        Me.TextBoxUserName.MaxLength = 15
        Me.TextBoxUserName.Name = "TextBoxUserName"
        Me.TextBoxUserName.Size = New System.Drawing.Size(222, 19)
        Me.TextBoxUserName.TabIndex = 1
        '
        'LabelUsernameDesc
        '
        Me.LabelUsernameDesc.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.LabelUsernameDesc.Location = New System.Drawing.Point(4, 42)
        Me.LabelUsernameDesc.Name = "LabelUsernameDesc"
        Me.LabelUsernameDesc.Size = New System.Drawing.Size(222, 26)
        Me.LabelUsernameDesc.Text = "This is how you will be seen on GalnoTix"
        '
        'LabelEmail
        '
        Me.LabelEmail.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.LabelEmail.Location = New System.Drawing.Point(3, 68)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(234, 14)
        Me.LabelEmail.Text = "Your Email"
        '
        'TextBoxemail
        '
        Me.TextBoxemail.BackColor = System.Drawing.Color.AliceBlue
        Me.TextBoxemail.Location = New System.Drawing.Point(4, 84)
        Me.TextBoxemail.MaxLength = 300
        Me.TextBoxemail.Name = "TextBoxemail"
        Me.TextBoxemail.Size = New System.Drawing.Size(222, 21)
        Me.TextBoxemail.TabIndex = 6
        '
        'LabelCountry
        '
        Me.LabelCountry.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelCountry.Location = New System.Drawing.Point(4, 140)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(60, 17)
        Me.LabelCountry.Text = "Country"
        '
        'Labelstatus
        '
        Me.Labelstatus.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Labelstatus.ForeColor = System.Drawing.Color.Blue
        Me.Labelstatus.Location = New System.Drawing.Point(47, 100)
        Me.Labelstatus.Name = "Labelstatus"
        Me.Labelstatus.Size = New System.Drawing.Size(144, 31)
        Me.Labelstatus.Text = "Registering ..."
        Me.Labelstatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Labelstatus.Visible = False
        '
        'LabelEmailDesc
        '
        Me.LabelEmailDesc.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.LabelEmailDesc.Location = New System.Drawing.Point(0, 107)
        Me.LabelEmailDesc.Name = "LabelEmailDesc"
        Me.LabelEmailDesc.Size = New System.Drawing.Size(234, 28)
        Me.LabelEmailDesc.Text = "Used for GalnoTix purposes only we will not share."
        '
        'ComboBoxLocation
        '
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
        Me.ComboBoxLocation.Location = New System.Drawing.Point(66, 139)
        Me.ComboBoxLocation.Name = "ComboBoxLocation"
        Me.ComboBoxLocation.Size = New System.Drawing.Size(150, 22)
        Me.ComboBoxLocation.TabIndex = 14
        '
        'LabelAge
        '
        Me.LabelAge.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelAge.Location = New System.Drawing.Point(4, 171)
        Me.LabelAge.Name = "LabelAge"
        Me.LabelAge.Size = New System.Drawing.Size(33, 15)
        Me.LabelAge.Text = "Age"
        '
        'ComboBoxAge
        '
        Me.ComboBoxAge.Items.Add("12")
        Me.ComboBoxAge.Items.Add("13")
        Me.ComboBoxAge.Items.Add("14")
        Me.ComboBoxAge.Items.Add("15")
        Me.ComboBoxAge.Items.Add("16")
        Me.ComboBoxAge.Items.Add("17")
        Me.ComboBoxAge.Items.Add("18")
        Me.ComboBoxAge.Items.Add("19")
        Me.ComboBoxAge.Items.Add("20")
        Me.ComboBoxAge.Items.Add("21")
        Me.ComboBoxAge.Items.Add("22")
        Me.ComboBoxAge.Items.Add("23")
        Me.ComboBoxAge.Items.Add("24")
        Me.ComboBoxAge.Items.Add("25")
        Me.ComboBoxAge.Items.Add("26")
        Me.ComboBoxAge.Items.Add("27")
        Me.ComboBoxAge.Items.Add("28")
        Me.ComboBoxAge.Items.Add("29")
        Me.ComboBoxAge.Items.Add("30")
        Me.ComboBoxAge.Items.Add("31")
        Me.ComboBoxAge.Items.Add("32")
        Me.ComboBoxAge.Items.Add("33")
        Me.ComboBoxAge.Items.Add("34")
        Me.ComboBoxAge.Items.Add("35")
        Me.ComboBoxAge.Items.Add("36")
        Me.ComboBoxAge.Items.Add("37")
        Me.ComboBoxAge.Items.Add("38")
        Me.ComboBoxAge.Items.Add("39")
        Me.ComboBoxAge.Items.Add("40")
        Me.ComboBoxAge.Items.Add("41")
        Me.ComboBoxAge.Items.Add("42")
        Me.ComboBoxAge.Items.Add("43")
        Me.ComboBoxAge.Items.Add("44")
        Me.ComboBoxAge.Items.Add("45")
        Me.ComboBoxAge.Items.Add("46")
        Me.ComboBoxAge.Items.Add("47")
        Me.ComboBoxAge.Items.Add("48")
        Me.ComboBoxAge.Items.Add("49")
        Me.ComboBoxAge.Items.Add("50")
        Me.ComboBoxAge.Items.Add("51")
        Me.ComboBoxAge.Items.Add("52")
        Me.ComboBoxAge.Items.Add("53")
        Me.ComboBoxAge.Items.Add("54")
        Me.ComboBoxAge.Items.Add("55")
        Me.ComboBoxAge.Items.Add("56")
        Me.ComboBoxAge.Items.Add("57")
        Me.ComboBoxAge.Items.Add("58")
        Me.ComboBoxAge.Items.Add("59")
        Me.ComboBoxAge.Items.Add("60")
        Me.ComboBoxAge.Items.Add("61")
        Me.ComboBoxAge.Items.Add("62")
        Me.ComboBoxAge.Items.Add("63")
        Me.ComboBoxAge.Items.Add("64")
        Me.ComboBoxAge.Items.Add("65")
        Me.ComboBoxAge.Items.Add("66")
        Me.ComboBoxAge.Items.Add("67")
        Me.ComboBoxAge.Items.Add("68")
        Me.ComboBoxAge.Items.Add("69")
        Me.ComboBoxAge.Items.Add("70")
        Me.ComboBoxAge.Items.Add("71")
        Me.ComboBoxAge.Items.Add("72")
        Me.ComboBoxAge.Items.Add("73")
        Me.ComboBoxAge.Items.Add("74")
        Me.ComboBoxAge.Items.Add("75")
        Me.ComboBoxAge.Items.Add("76")
        Me.ComboBoxAge.Items.Add("77")
        Me.ComboBoxAge.Items.Add("78")
        Me.ComboBoxAge.Items.Add("79")
        Me.ComboBoxAge.Items.Add("80")
        Me.ComboBoxAge.Items.Add("81")
        Me.ComboBoxAge.Items.Add("82")
        Me.ComboBoxAge.Items.Add("83")
        Me.ComboBoxAge.Items.Add("84")
        Me.ComboBoxAge.Items.Add("85")
        Me.ComboBoxAge.Items.Add("86")
        Me.ComboBoxAge.Items.Add("87")
        Me.ComboBoxAge.Items.Add("88")
        Me.ComboBoxAge.Items.Add("89")
        Me.ComboBoxAge.Items.Add("90")
        Me.ComboBoxAge.Items.Add("91")
        Me.ComboBoxAge.Items.Add("92")
        Me.ComboBoxAge.Items.Add("93")
        Me.ComboBoxAge.Items.Add("94")
        Me.ComboBoxAge.Items.Add("95")
        Me.ComboBoxAge.Items.Add("96")
        Me.ComboBoxAge.Items.Add("97")
        Me.ComboBoxAge.Items.Add("98")
        Me.ComboBoxAge.Items.Add("99")
        Me.ComboBoxAge.Location = New System.Drawing.Point(66, 168)
        Me.ComboBoxAge.Name = "ComboBoxAge"
        Me.ComboBoxAge.Size = New System.Drawing.Size(45, 22)
        Me.ComboBoxAge.TabIndex = 17
        '
        'RadioButtonMale
        '
        Me.RadioButtonMale.Location = New System.Drawing.Point(3, 195)
        Me.RadioButtonMale.Name = "RadioButtonMale"
        Me.RadioButtonMale.Size = New System.Drawing.Size(99, 20)
        Me.RadioButtonMale.TabIndex = 18
        Me.RadioButtonMale.Text = "Male"
        '
        'Radiobuttonfemale
        '
        Me.Radiobuttonfemale.Location = New System.Drawing.Point(108, 195)
        Me.Radiobuttonfemale.Name = "Radiobuttonfemale"
        Me.Radiobuttonfemale.Size = New System.Drawing.Size(100, 20)
        Me.Radiobuttonfemale.TabIndex = 19
        Me.Radiobuttonfemale.Text = "Female"
        '
        'register
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.Radiobuttonfemale)
        Me.Controls.Add(Me.RadioButtonMale)
        Me.Controls.Add(Me.ComboBoxAge)
        Me.Controls.Add(Me.LabelAge)
        Me.Controls.Add(Me.ComboBoxLocation)
        Me.Controls.Add(Me.Labelstatus)
        Me.Controls.Add(Me.LabelCountry)
        Me.Controls.Add(Me.TextBoxemail)
        Me.Controls.Add(Me.LabelEmail)
        Me.Controls.Add(Me.LabelUsernameDesc)
        Me.Controls.Add(Me.TextBoxUserName)
        Me.Controls.Add(Me.LabelUsername)
        Me.Controls.Add(Me.LabelEmailDesc)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "register"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents LabelUsername As System.Windows.Forms.Label
    Friend WithEvents TextBoxUserName As System.Windows.Forms.TextBox
    Friend WithEvents LabelUsernameDesc As System.Windows.Forms.Label
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents TextBoxemail As System.Windows.Forms.TextBox
    Friend WithEvents LabelCountry As System.Windows.Forms.Label
    Friend WithEvents Labelstatus As System.Windows.Forms.Label
    Friend WithEvents LabelEmailDesc As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLocation As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAge As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAge As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonMale As System.Windows.Forms.RadioButton
    Friend WithEvents Radiobuttonfemale As System.Windows.Forms.RadioButton
End Class
