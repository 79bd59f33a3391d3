<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignupForm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SignupForm))
        Me.Page1 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RemindLater = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SignupEmail = New System.Windows.Forms.TextBox()
        Me.Page1OK = New System.Windows.Forms.Label()
        Me.Page2 = New System.Windows.Forms.Panel()
        Me.Back1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SignupPassword2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SignupPassword = New System.Windows.Forms.TextBox()
        Me.SignupCountry = New System.Windows.Forms.ComboBox()
        Me.EmailField = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SignupFriendlyPCName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SignupLastName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SignupFirstName = New System.Windows.Forms.TextBox()
        Me.Page2OK = New System.Windows.Forms.Label()
        Me.Page3 = New System.Windows.Forms.Panel()
        Me.Page3OK = New System.Windows.Forms.Label()
        Me.Back2 = New System.Windows.Forms.Label()
        Me.ForgotPassword = New System.Windows.Forms.LinkLabel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LoginEmail = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LoginPassword = New System.Windows.Forms.TextBox()
        Me.ttHint = New System.Windows.Forms.ToolTip(Me.components)
        Me.Page4 = New System.Windows.Forms.Panel()
        Me.KeyFieldLabel = New System.Windows.Forms.Label()
        Me.Buy = New System.Windows.Forms.RadioButton()
        Me.Back4 = New System.Windows.Forms.Label()
        Me.KeyField = New System.Windows.Forms.TextBox()
        Me.Purchase = New System.Windows.Forms.RadioButton()
        Me.Trial = New System.Windows.Forms.RadioButton()
        Me.Page4OK = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.PictureBox()
        Me.Page1.SuspendLayout()
        Me.Page2.SuspendLayout()
        Me.Page3.SuspendLayout()
        Me.Page4.SuspendLayout()
        CType(Me.CloseButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Page1
        '
        Me.Page1.BackColor = System.Drawing.Color.Transparent
        Me.Page1.Controls.Add(Me.Label16)
        Me.Page1.Controls.Add(Me.Label13)
        Me.Page1.Controls.Add(Me.RemindLater)
        Me.Page1.Controls.Add(Me.Label12)
        Me.Page1.Controls.Add(Me.Label11)
        Me.Page1.Controls.Add(Me.Label10)
        Me.Page1.Controls.Add(Me.Label2)
        Me.Page1.Controls.Add(Me.Label1)
        Me.Page1.Controls.Add(Me.SignupEmail)
        Me.Page1.Controls.Add(Me.Page1OK)
        Me.Page1.Location = New System.Drawing.Point(5, 40)
        Me.Page1.Name = "Page1"
        Me.Page1.Size = New System.Drawing.Size(419, 330)
        Me.Page1.TabIndex = 0
        Me.Page1.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(56, 185)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(283, 16)
        Me.Label16.TabIndex = 230
        Me.Label16.Text = "• Receive discounted subscription renewals"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(56, 161)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(187, 16)
        Me.Label13.TabIndex = 229
        Me.Label13.Text = "• Access your account portal"
        '
        'RemindLater
        '
        Me.RemindLater.ActiveLinkColor = System.Drawing.Color.Black
        Me.RemindLater.AutoSize = True
        Me.RemindLater.ForeColor = System.Drawing.Color.Black
        Me.RemindLater.LinkColor = System.Drawing.Color.White
        Me.RemindLater.Location = New System.Drawing.Point(14, 299)
        Me.RemindLater.Name = "RemindLater"
        Me.RemindLater.Size = New System.Drawing.Size(83, 13)
        Me.RemindLater.TabIndex = 228
        Me.RemindLater.TabStop = True
        Me.RemindLater.Text = "Remind me later"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(56, 137)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(187, 16)
        Me.Label12.TabIndex = 227
        Me.Label12.Text = "• Automatic product updates"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(56, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(296, 16)
        Me.Label11.TabIndex = 226
        Me.Label11.Text = "• Manage your MelleDor subscriptions online"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(56, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(189, 16)
        Me.Label10.TabIndex = 225
        Me.Label10.Text = "• Access to customer support"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(65, 241)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 16)
        Me.Label2.TabIndex = 223
        Me.Label2.Text = "Email Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(65, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(273, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "MelleDor Security Product Activation"
        '
        'SignupEmail
        '
        Me.SignupEmail.Location = New System.Drawing.Point(169, 240)
        Me.SignupEmail.Name = "SignupEmail"
        Me.SignupEmail.Size = New System.Drawing.Size(170, 20)
        Me.SignupEmail.TabIndex = 222
        '
        'Page1OK
        '
        Me.Page1OK.BackColor = System.Drawing.Color.Transparent
        Me.Page1OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Page1OK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Page1OK.ForeColor = System.Drawing.Color.Black
        Me.Page1OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Page1OK.Location = New System.Drawing.Point(311, 297)
        Me.Page1OK.Name = "Page1OK"
        Me.Page1OK.Size = New System.Drawing.Size(87, 18)
        Me.Page1OK.TabIndex = 221
        Me.Page1OK.Text = "Next"
        '
        'Page2
        '
        Me.Page2.BackColor = System.Drawing.Color.Transparent
        Me.Page2.Controls.Add(Me.Back1)
        Me.Page2.Controls.Add(Me.Label14)
        Me.Page2.Controls.Add(Me.Label4)
        Me.Page2.Controls.Add(Me.SignupPassword2)
        Me.Page2.Controls.Add(Me.Label9)
        Me.Page2.Controls.Add(Me.SignupPassword)
        Me.Page2.Controls.Add(Me.SignupCountry)
        Me.Page2.Controls.Add(Me.EmailField)
        Me.Page2.Controls.Add(Me.Label7)
        Me.Page2.Controls.Add(Me.Label8)
        Me.Page2.Controls.Add(Me.SignupFriendlyPCName)
        Me.Page2.Controls.Add(Me.Label6)
        Me.Page2.Controls.Add(Me.Label5)
        Me.Page2.Controls.Add(Me.SignupLastName)
        Me.Page2.Controls.Add(Me.Label3)
        Me.Page2.Controls.Add(Me.SignupFirstName)
        Me.Page2.Controls.Add(Me.Page2OK)
        Me.Page2.Location = New System.Drawing.Point(5, 388)
        Me.Page2.Name = "Page2"
        Me.Page2.Size = New System.Drawing.Size(419, 330)
        Me.Page2.TabIndex = 224
        Me.Page2.Visible = False
        '
        'Back1
        '
        Me.Back1.BackColor = System.Drawing.Color.Transparent
        Me.Back1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Back1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Back1.ForeColor = System.Drawing.Color.Black
        Me.Back1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Back1.Location = New System.Drawing.Point(203, 297)
        Me.Back1.Name = "Back1"
        Me.Back1.Size = New System.Drawing.Size(89, 18)
        Me.Back1.TabIndex = 240
        Me.Back1.Text = "Back"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(65, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(273, 18)
        Me.Label14.TabIndex = 237
        Me.Label14.Text = "MelleDor Security Product Activation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(65, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 16)
        Me.Label4.TabIndex = 236
        Me.Label4.Text = "Confirm Password"
        '
        'SignupPassword2
        '
        Me.SignupPassword2.Location = New System.Drawing.Point(196, 187)
        Me.SignupPassword2.Name = "SignupPassword2"
        Me.SignupPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SignupPassword2.Size = New System.Drawing.Size(156, 20)
        Me.SignupPassword2.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(65, 162)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 16)
        Me.Label9.TabIndex = 234
        Me.Label9.Text = "Password"
        '
        'SignupPassword
        '
        Me.SignupPassword.Location = New System.Drawing.Point(196, 161)
        Me.SignupPassword.Name = "SignupPassword"
        Me.SignupPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SignupPassword.Size = New System.Drawing.Size(156, 20)
        Me.SignupPassword.TabIndex = 2
        '
        'SignupCountry
        '
        Me.SignupCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SignupCountry.FormattingEnabled = True
        Me.SignupCountry.Items.AddRange(New Object() {"Afghanistan", "Africa", "Albania", "Algeria", "American Samoa", "Andorra", "Angola", "Anguilla", "Antarctica", "Antigua & Barbuda", "Antilles, Netherlands", "Arabia, Saudi", "Argentina", "Armenia", "Aruba", "Asia", "Australia", "Austria", "Azerbaijan", "Bahamas, The", "Bahrain", "Bangladesh", "Barbados", "Belarus", "Belgium", "Belize", "Benin", "Bermuda", "Bhutan", "Bolivia", "Bosnia and Herzegovina", "Botswana", "Bouvet Island", "Brazil", "British Indian Ocean T.", "British Virgin Islands", "Brunei Darussalam", "Bulgaria", "Burkina Faso", "Burundi", "Cambodia", "Cameroon", "Canada", "Cape Verde", "Caribbean, the", "Cayman Islands", "Central African Republic", "Central America", "Chad", "Chile", "China", "Christmas Island", "Cocos (Keeling) Islands", "Colombia", "Comoros", "Congo", "Congo, Dem. Rep. of the", "Cook Islands", "Costa Rica", "Cote D'Ivoire", "Croatia", "Cuba", "Cyprus", "Czech Republic", "Denmark", "Djibouti", "Dominica", "Dominican Republic", "East Timor (Timor-Leste)", "Ecuador", "Egypt", "El Salvador", "Equatorial Guinea", "Eritrea", "Estonia", "Ethiopia", "Europe", "European Union", "Falkland Islands (Malvinas)", "Faroe Islands", "Fiji", "Finland", "France", "French Guiana", "French Polynesia", "French Southern Terr.", "Gabon", "Gambia, the", "Georgia", "Germany", "Ghana", "Gibraltar", "Greece", "Greenland", "Grenada", "Guadeloupe", "Guam", "Guatemala", "Guernsey and Alderney", "Guiana, French", "Guinea", "Guinea-Bissau", "Guinea, Equatorial", "Guyana", "Haiti", "Heard & McDonald Is.(AU)", "Holy See (Vatican)", "Honduras", "Hong Kong, (China)", "Hungary", "Iceland", "India", "Indonesia", "Iran, Islamic Republic of", "Iraq", "Ireland", "Israel", "Italy", "Ivory Coast (Cote d'Ivoire)", "Jamaica", "Japan", "Jersey", "Jordan", "Kazakhstan", "Kenya", "Kiribati", "Korea Dem. People's Rep.", "Korea, (South) Republic of", "Kosovo", "Kuwait", "Kyrgyzstan", "Lao People's Democ. Rep.", "Latvia", "Lebanon", "Lesotho", "Liberia", "Libyan Arab Jamahiriya", "Liechtenstein", "Lithuania", "Luxembourg", "Macao, (China)", "Macedonia, TFYR", "Madagascar", "Malawi", "Malaysia", "Maldives", "Mali", "Malta", "Man, Isle of", "Marshall Islands", "Martinique (FR)", "Mauritania", "Mauritius", "Mayotte (FR)", "Mexico", "Micronesia, Fed. States of", "Middle East", "Moldova, Republic of", "Monaco", "Mongolia", "Montenegro", "Montserrat", "Morocco", "Mozambique", "Myanmar (ex-Burma)", "Namibia", "Nauru", "Nepal", "Netherlands", "Netherlands Antilles", "New Caledonia", "New Zealand", "Nicaragua", "Niger", "Nigeria", "Niue", "Norfolk Island", "North America", "Northern Mariana Islands", "Norway", "Oceania", "Oman", "Pakistan", "Palau", "Palestinian Territory", "Panama", "Papua New Guinea", "Paraguay", "Peru", "Philippines", "Pitcairn Island", "Poland", "Portugal", "Puerto Rico", "Qatar", "Reunion (FR)", "Romania", "Russia (Russian Fed.)", "Rwanda", "Sahara, Western", "Saint Barthelemy (FR)", "Saint Helena (UK)", "Saint Kitts and Nevis", "Saint Lucia", "Saint Martin (FR)", "S Pierre & Miquelon (FR)", "S Vincent & Grenadines", "Samoa", "San Marino", "Sao Tome and Principe", "Saudi Arabia", "Senegal", "Serbia", "Seychelles", "Sierra Leone", "Singapore", "Slovakia", "Slovenia", "Solomon Islands", "Somalia", "South Africa", "South America", "S.George & S.Sandwich", "Spain", "Sri Lanka (ex-Ceilan)", "Sudan", "Suriname", "Svalbard & Jan Mayen Is.", "Swaziland", "Sweden", "Switzerland", "Syrian Arab Republic", "Taiwan", "Tajikistan", "Tanzania, United Rep. of", "Thailand", "Timor-Leste (East Timor)", "Togo", "Tokelau", "Tonga", "Trinidad & Tobago", "Tunisia", "Turkey", "Turkmenistan", "Turks and Caicos Islands", "Tuvalu", "Uganda", "Ukraine", "United Arab Emirates", "United Kingdom", "United States", "US Minor Outlying Isl.", "Uruguay", "Uzbekistan", "Vanuatu", "Vatican (Holy See)", "Venezuela", "Viet Nam", "Virgin Islands, British", "Virgin Islands, U.S.", "Wallis and Futuna", "Western Sahara", "Yemen", "Zambia", "Zimbabwe"})
        Me.SignupCountry.Location = New System.Drawing.Point(196, 241)
        Me.SignupCountry.Name = "SignupCountry"
        Me.SignupCountry.Size = New System.Drawing.Size(156, 21)
        Me.SignupCountry.TabIndex = 5
        '
        'EmailField
        '
        Me.EmailField.AutoSize = True
        Me.EmailField.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmailField.ForeColor = System.Drawing.Color.White
        Me.EmailField.Location = New System.Drawing.Point(193, 76)
        Me.EmailField.Name = "EmailField"
        Me.EmailField.Size = New System.Drawing.Size(112, 16)
        Me.EmailField.TabIndex = 231
        Me.EmailField.Text = "email@email.com"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(65, 241)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 16)
        Me.Label7.TabIndex = 230
        Me.Label7.Text = "Country"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(65, 215)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 16)
        Me.Label8.TabIndex = 228
        Me.Label8.Text = "PC Name"
        '
        'SignupFriendlyPCName
        '
        Me.SignupFriendlyPCName.Location = New System.Drawing.Point(196, 214)
        Me.SignupFriendlyPCName.Name = "SignupFriendlyPCName"
        Me.SignupFriendlyPCName.Size = New System.Drawing.Size(156, 20)
        Me.SignupFriendlyPCName.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(65, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 16)
        Me.Label6.TabIndex = 226
        Me.Label6.Text = "Email Address"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(65, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 225
        Me.Label5.Text = "Last Name"
        '
        'SignupLastName
        '
        Me.SignupLastName.Location = New System.Drawing.Point(196, 135)
        Me.SignupLastName.Name = "SignupLastName"
        Me.SignupLastName.Size = New System.Drawing.Size(156, 20)
        Me.SignupLastName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(65, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 223
        Me.Label3.Text = "First Name"
        '
        'SignupFirstName
        '
        Me.SignupFirstName.Location = New System.Drawing.Point(196, 109)
        Me.SignupFirstName.Name = "SignupFirstName"
        Me.SignupFirstName.Size = New System.Drawing.Size(156, 20)
        Me.SignupFirstName.TabIndex = 0
        '
        'Page2OK
        '
        Me.Page2OK.BackColor = System.Drawing.Color.Transparent
        Me.Page2OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Page2OK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Page2OK.ForeColor = System.Drawing.Color.Black
        Me.Page2OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Page2OK.Location = New System.Drawing.Point(311, 297)
        Me.Page2OK.Name = "Page2OK"
        Me.Page2OK.Size = New System.Drawing.Size(100, 18)
        Me.Page2OK.TabIndex = 221
        Me.Page2OK.Text = "Next"
        '
        'Page3
        '
        Me.Page3.BackColor = System.Drawing.Color.Transparent
        Me.Page3.Controls.Add(Me.Page3OK)
        Me.Page3.Controls.Add(Me.Back2)
        Me.Page3.Controls.Add(Me.ForgotPassword)
        Me.Page3.Controls.Add(Me.Label19)
        Me.Page3.Controls.Add(Me.Label18)
        Me.Page3.Controls.Add(Me.LoginEmail)
        Me.Page3.Controls.Add(Me.Label15)
        Me.Page3.Controls.Add(Me.Label17)
        Me.Page3.Controls.Add(Me.LoginPassword)
        Me.Page3.Location = New System.Drawing.Point(447, 40)
        Me.Page3.Name = "Page3"
        Me.Page3.Size = New System.Drawing.Size(419, 330)
        Me.Page3.TabIndex = 225
        Me.Page3.Visible = False
        '
        'Page3OK
        '
        Me.Page3OK.BackColor = System.Drawing.Color.Transparent
        Me.Page3OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Page3OK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Page3OK.ForeColor = System.Drawing.Color.Black
        Me.Page3OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Page3OK.Location = New System.Drawing.Point(311, 297)
        Me.Page3OK.Name = "Page3OK"
        Me.Page3OK.Size = New System.Drawing.Size(89, 18)
        Me.Page3OK.TabIndex = 221
        Me.Page3OK.Text = "Next"
        '
        'Back2
        '
        Me.Back2.BackColor = System.Drawing.Color.Transparent
        Me.Back2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Back2.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Back2.ForeColor = System.Drawing.Color.Black
        Me.Back2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Back2.Location = New System.Drawing.Point(203, 297)
        Me.Back2.Name = "Back2"
        Me.Back2.Size = New System.Drawing.Size(89, 18)
        Me.Back2.TabIndex = 236
        Me.Back2.Text = "Back"
        '
        'ForgotPassword
        '
        Me.ForgotPassword.AutoSize = True
        Me.ForgotPassword.DisabledLinkColor = System.Drawing.Color.White
        Me.ForgotPassword.ForeColor = System.Drawing.Color.White
        Me.ForgotPassword.LinkColor = System.Drawing.Color.White
        Me.ForgotPassword.Location = New System.Drawing.Point(169, 229)
        Me.ForgotPassword.Name = "ForgotPassword"
        Me.ForgotPassword.Size = New System.Drawing.Size(114, 13)
        Me.ForgotPassword.TabIndex = 235
        Me.ForgotPassword.TabStop = True
        Me.ForgotPassword.Text = "Forgot your password?"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(65, 128)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(281, 16)
        Me.Label19.TabIndex = 234
        Me.Label19.Text = "Sign in to your MelleDor Security account!"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(65, 28)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(273, 18)
        Me.Label18.TabIndex = 232
        Me.Label18.Text = "MelleDor Security Product Activation"
        '
        'LoginEmail
        '
        Me.LoginEmail.AutoSize = True
        Me.LoginEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.LoginEmail.ForeColor = System.Drawing.Color.White
        Me.LoginEmail.Location = New System.Drawing.Point(169, 176)
        Me.LoginEmail.Name = "LoginEmail"
        Me.LoginEmail.Size = New System.Drawing.Size(89, 13)
        Me.LoginEmail.TabIndex = 231
        Me.LoginEmail.Text = "email@email.com"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(65, 176)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 16)
        Me.Label15.TabIndex = 226
        Me.Label15.Text = "Email Address"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(65, 202)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 16)
        Me.Label17.TabIndex = 223
        Me.Label17.Text = "Password"
        '
        'LoginPassword
        '
        Me.LoginPassword.Location = New System.Drawing.Point(172, 201)
        Me.LoginPassword.Name = "LoginPassword"
        Me.LoginPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.LoginPassword.Size = New System.Drawing.Size(154, 20)
        Me.LoginPassword.TabIndex = 222
        '
        'Page4
        '
        Me.Page4.BackColor = System.Drawing.Color.Transparent
        Me.Page4.Controls.Add(Me.KeyFieldLabel)
        Me.Page4.Controls.Add(Me.Buy)
        Me.Page4.Controls.Add(Me.Back4)
        Me.Page4.Controls.Add(Me.KeyField)
        Me.Page4.Controls.Add(Me.Purchase)
        Me.Page4.Controls.Add(Me.Trial)
        Me.Page4.Controls.Add(Me.Page4OK)
        Me.Page4.Controls.Add(Me.Label23)
        Me.Page4.Location = New System.Drawing.Point(872, 40)
        Me.Page4.Name = "Page4"
        Me.Page4.Size = New System.Drawing.Size(419, 330)
        Me.Page4.TabIndex = 226
        Me.Page4.Visible = False
        '
        'KeyFieldLabel
        '
        Me.KeyFieldLabel.AutoSize = True
        Me.KeyFieldLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyFieldLabel.ForeColor = System.Drawing.Color.Black
        Me.KeyFieldLabel.Location = New System.Drawing.Point(84, 185)
        Me.KeyFieldLabel.Name = "KeyFieldLabel"
        Me.KeyFieldLabel.Size = New System.Drawing.Size(130, 14)
        Me.KeyFieldLabel.TabIndex = 243
        Me.KeyFieldLabel.Text = "Enter your license key"
        Me.KeyFieldLabel.Visible = False
        '
        'Buy
        '
        Me.Buy.AutoSize = True
        Me.Buy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Buy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Buy.Location = New System.Drawing.Point(68, 129)
        Me.Buy.Name = "Buy"
        Me.Buy.Size = New System.Drawing.Size(270, 20)
        Me.Buy.TabIndex = 242
        Me.Buy.TabStop = True
        Me.Buy.Text = "I would like to purchase a subscription"
        Me.Buy.UseVisualStyleBackColor = True
        '
        'Back4
        '
        Me.Back4.BackColor = System.Drawing.Color.Transparent
        Me.Back4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Back4.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Back4.ForeColor = System.Drawing.Color.Black
        Me.Back4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Back4.Location = New System.Drawing.Point(203, 297)
        Me.Back4.Name = "Back4"
        Me.Back4.Size = New System.Drawing.Size(89, 18)
        Me.Back4.TabIndex = 240
        Me.Back4.Text = "Back"
        '
        'KeyField
        '
        Me.KeyField.Location = New System.Drawing.Point(87, 203)
        Me.KeyField.Name = "KeyField"
        Me.KeyField.Size = New System.Drawing.Size(240, 20)
        Me.KeyField.TabIndex = 239
        Me.KeyField.Visible = False
        '
        'Purchase
        '
        Me.Purchase.AutoSize = True
        Me.Purchase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Purchase.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Purchase.Location = New System.Drawing.Point(68, 157)
        Me.Purchase.Name = "Purchase"
        Me.Purchase.Size = New System.Drawing.Size(309, 20)
        Me.Purchase.TabIndex = 238
        Me.Purchase.Text = "I have already purchased MelleDor Security"
        Me.Purchase.UseVisualStyleBackColor = True
        '
        'Trial
        '
        Me.Trial.AutoSize = True
        Me.Trial.Checked = True
        Me.Trial.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Trial.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Trial.Location = New System.Drawing.Point(68, 101)
        Me.Trial.Name = "Trial"
        Me.Trial.Size = New System.Drawing.Size(242, 20)
        Me.Trial.TabIndex = 237
        Me.Trial.TabStop = True
        Me.Trial.Text = "I would like to begin a 30 day trial"
        Me.Trial.UseVisualStyleBackColor = True
        '
        'Page4OK
        '
        Me.Page4OK.BackColor = System.Drawing.Color.Transparent
        Me.Page4OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Page4OK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Page4OK.ForeColor = System.Drawing.Color.Black
        Me.Page4OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Page4OK.Location = New System.Drawing.Point(311, 297)
        Me.Page4OK.Name = "Page4OK"
        Me.Page4OK.Size = New System.Drawing.Size(89, 18)
        Me.Page4OK.TabIndex = 221
        Me.Page4OK.Text = "Next"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(65, 28)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(273, 18)
        Me.Label23.TabIndex = 232
        Me.Label23.Text = "MelleDor Security Product Activation"
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton.BackgroundImage = My.Resources.Resources.closenormal
        Me.CloseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CloseButton.Location = New System.Drawing.Point(397, 12)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(22, 21)
        Me.CloseButton.TabIndex = 227
        Me.CloseButton.TabStop = False
        '
        'SignupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.createaccount1button
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(427, 374)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.Page4)
        Me.Controls.Add(Me.Page3)
        Me.Controls.Add(Me.Page1)
        Me.Controls.Add(Me.Page2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "SignupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Activation"
        Me.Page1.ResumeLayout(False)
        Me.Page1.PerformLayout()
        Me.Page2.ResumeLayout(False)
        Me.Page2.PerformLayout()
        Me.Page3.ResumeLayout(False)
        Me.Page3.PerformLayout()
        Me.Page4.ResumeLayout(False)
        Me.Page4.PerformLayout()
        CType(Me.CloseButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Page1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Page1OK As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SignupEmail As System.Windows.Forms.TextBox
    Friend WithEvents Page2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SignupFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Page2OK As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SignupLastName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents EmailField As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SignupFriendlyPCName As System.Windows.Forms.TextBox
    Friend WithEvents SignupCountry As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SignupPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SignupPassword As System.Windows.Forms.TextBox
    Friend WithEvents Page3 As System.Windows.Forms.Panel
    Friend WithEvents LoginEmail As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LoginPassword As System.Windows.Forms.TextBox
    Friend WithEvents Page3OK As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ForgotPassword As System.Windows.Forms.LinkLabel
    Friend WithEvents Back2 As System.Windows.Forms.Label
    Friend WithEvents Back1 As System.Windows.Forms.Label
    Friend WithEvents RemindLater As System.Windows.Forms.LinkLabel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ttHint As System.Windows.Forms.ToolTip
    Friend WithEvents Page4 As System.Windows.Forms.Panel
    Friend WithEvents Page4OK As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Trial As System.Windows.Forms.RadioButton
    Friend WithEvents KeyField As System.Windows.Forms.TextBox
    Friend WithEvents Purchase As System.Windows.Forms.RadioButton
    Friend WithEvents Back4 As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.PictureBox
    Friend WithEvents Buy As System.Windows.Forms.RadioButton
    Friend WithEvents KeyFieldLabel As System.Windows.Forms.Label
End Class
