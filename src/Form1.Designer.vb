<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestRate As System.Windows.Forms.TextBox
    Friend WithEvents txtAYear As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents cboCompound As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPaysYear As System.Windows.Forms.TextBox
    Friend WithEvents txtAllInterest As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestPerPay As System.Windows.Forms.TextBox
    Friend WithEvents txtSum As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTax As System.Windows.Forms.TextBox
    Friend WithEvents txtInsurance As System.Windows.Forms.TextBox
    Friend WithEvents txtOthers As System.Windows.Forms.TextBox
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Sum As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboTypeF As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lvAll As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuManageProfile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSaveProfile As System.Windows.Forms.MenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuManageProfile = New System.Windows.Forms.MenuItem
        Me.MenuSaveProfile = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtInterestRate = New System.Windows.Forms.TextBox
        Me.txtAYear = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.cboCompound = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPaysYear = New System.Windows.Forms.TextBox
        Me.txtAllInterest = New System.Windows.Forms.TextBox
        Me.txtInterestPerPay = New System.Windows.Forms.TextBox
        Me.txtSum = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTax = New System.Windows.Forms.TextBox
        Me.txtInsurance = New System.Windows.Forms.TextBox
        Me.txtOthers = New System.Windows.Forms.TextBox
        Me.lblTax = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Sum = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboTypeF = New System.Windows.Forms.ComboBox
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.lvAll = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem5)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.MenuManageProfile)
        Me.MenuItem1.MenuItems.Add(Me.MenuSaveProfile)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.Text = "Menu"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Close"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Register"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Copy"
        '
        'MenuManageProfile
        '
        Me.MenuManageProfile.Text = "Manage Profiles"
        '
        'MenuSaveProfile
        '
        Me.MenuSaveProfile.Text = "Save Profile (As)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "About"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Go to top"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(62, 0)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(104, 22)
        Me.txtAmount.TabIndex = 0
        Me.txtAmount.Text = "100000"
        '
        'txtInterestRate
        '
        Me.txtInterestRate.Location = New System.Drawing.Point(62, 25)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.Size = New System.Drawing.Size(27, 22)
        Me.txtInterestRate.TabIndex = 1
        Me.txtInterestRate.Text = "6"
        '
        'txtAYear
        '
        Me.txtAYear.Location = New System.Drawing.Point(130, 68)
        Me.txtAYear.Name = "txtAYear"
        Me.txtAYear.Size = New System.Drawing.Size(36, 22)
        Me.txtAYear.TabIndex = 3
        Me.txtAYear.Text = "25"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 17)
        Me.Label1.Text = "Principle"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(2, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 21)
        Me.Label2.Text = "Rate(%)"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 23)
        Me.Label3.Text = "Amortization Year"
        '
        'txtResult
        '
        Me.txtResult.Location = New System.Drawing.Point(88, 120)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ReadOnly = True
        Me.txtResult.Size = New System.Drawing.Size(79, 22)
        Me.txtResult.TabIndex = 5
        Me.txtResult.TabStop = False
        '
        'cboCompound
        '
        Me.cboCompound.Items.Add("Monthly (US)")
        Me.cboCompound.Items.Add("Semi-Annual (Canada)")
        Me.cboCompound.Items.Add("Quaterly")
        Me.cboCompound.Items.Add("Annual")
        Me.cboCompound.Items.Add("Daily")
        Me.cboCompound.Items.Add("* Interest Only *")
        Me.cboCompound.Location = New System.Drawing.Point(62, 47)
        Me.cboCompound.Name = "cboCompound"
        Me.cboCompound.Size = New System.Drawing.Size(104, 17)
        Me.cboCompound.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(2, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 19)
        Me.Label4.Text = "Payments each Year"
        '
        'txtPaysYear
        '
        Me.txtPaysYear.Location = New System.Drawing.Point(130, 91)
        Me.txtPaysYear.Name = "txtPaysYear"
        Me.txtPaysYear.Size = New System.Drawing.Size(36, 22)
        Me.txtPaysYear.TabIndex = 4
        Me.txtPaysYear.Text = "12"
        '
        'txtAllInterest
        '
        Me.txtAllInterest.Location = New System.Drawing.Point(88, 168)
        Me.txtAllInterest.Name = "txtAllInterest"
        Me.txtAllInterest.ReadOnly = True
        Me.txtAllInterest.Size = New System.Drawing.Size(79, 22)
        Me.txtAllInterest.TabIndex = 7
        Me.txtAllInterest.TabStop = False
        '
        'txtInterestPerPay
        '
        Me.txtInterestPerPay.Location = New System.Drawing.Point(88, 144)
        Me.txtInterestPerPay.Name = "txtInterestPerPay"
        Me.txtInterestPerPay.ReadOnly = True
        Me.txtInterestPerPay.Size = New System.Drawing.Size(79, 22)
        Me.txtInterestPerPay.TabIndex = 6
        Me.txtInterestPerPay.TabStop = False
        '
        'txtSum
        '
        Me.txtSum.Location = New System.Drawing.Point(88, 274)
        Me.txtSum.Name = "txtSum"
        Me.txtSum.ReadOnly = True
        Me.txtSum.Size = New System.Drawing.Size(79, 22)
        Me.txtSum.TabIndex = 11
        Me.txtSum.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(2, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 20)
        Me.Label5.Text = "Regular Pay"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(2, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 19)
        Me.Label6.Text = "Ave Interest"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(2, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 32)
        Me.Label7.Text = "All Interest At Payoff"
        '
        'txtTax
        '
        Me.txtTax.Location = New System.Drawing.Point(95, 199)
        Me.txtTax.Name = "txtTax"
        Me.txtTax.Size = New System.Drawing.Size(72, 22)
        Me.txtTax.TabIndex = 8
        Me.txtTax.Text = "0"
        '
        'txtInsurance
        '
        Me.txtInsurance.Location = New System.Drawing.Point(95, 223)
        Me.txtInsurance.Name = "txtInsurance"
        Me.txtInsurance.Size = New System.Drawing.Size(72, 22)
        Me.txtInsurance.TabIndex = 9
        Me.txtInsurance.Text = "0"
        '
        'txtOthers
        '
        Me.txtOthers.Location = New System.Drawing.Point(95, 246)
        Me.txtOthers.Name = "txtOthers"
        Me.txtOthers.Size = New System.Drawing.Size(72, 22)
        Me.txtOthers.TabIndex = 10
        Me.txtOthers.Text = "0"
        '
        'lblTax
        '
        Me.lblTax.Location = New System.Drawing.Point(2, 203)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Size = New System.Drawing.Size(60, 18)
        Me.lblTax.Text = "Tax +"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(2, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 22)
        Me.Label8.Text = "Insurance +"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(2, 247)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 16)
        Me.Label9.Text = "Others +"
        '
        'Sum
        '
        Me.Sum.Location = New System.Drawing.Point(2, 275)
        Me.Sum.Name = "Sum"
        Me.Sum.Size = New System.Drawing.Size(58, 20)
        Me.Sum.Text = "Sum"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(2, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 21)
        Me.Label10.Text = "Compound"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(2, 322)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 21)
        Me.Label11.Text = "Change"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(4, 344)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 20)
        Me.Label12.Text = "By"
        '
        'cboTypeF
        '
        Me.cboTypeF.Items.Add("Interest Rate")
        Me.cboTypeF.Items.Add("Loan(Principal)")
        Me.cboTypeF.Items.Add("Amortization(Years)")
        Me.cboTypeF.Location = New System.Drawing.Point(62, 320)
        Me.cboTypeF.Name = "cboTypeF"
        Me.cboTypeF.Size = New System.Drawing.Size(103, 20)
        Me.cboTypeF.TabIndex = 12
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(95, 343)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(69, 22)
        Me.txtValue.TabIndex = 13
        '
        'lvAll
        '
        Me.lvAll.Columns.Add(Me.ColumnHeader1)
        Me.lvAll.Columns.Add(Me.ColumnHeader2)
        Me.lvAll.FullRowSelect = True
        Me.lvAll.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvAll.Location = New System.Drawing.Point(7, 404)
        Me.lvAll.Name = "lvAll"
        Me.lvAll.Size = New System.Drawing.Size(157, 187)
        Me.lvAll.TabIndex = 15
        Me.lvAll.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Input"
        Me.ColumnHeader1.Width = 86
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Reg Pay"
        Me.ColumnHeader2.Width = 160
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(11, 372)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(142, 22)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = "Result shown below"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(169, 180)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lvAll)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.cboTypeF)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Sum)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblTax)
        Me.Controls.Add(Me.txtOthers)
        Me.Controls.Add(Me.txtInsurance)
        Me.Controls.Add(Me.txtTax)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSum)
        Me.Controls.Add(Me.txtInterestPerPay)
        Me.Controls.Add(Me.txtAllInterest)
        Me.Controls.Add(Me.txtPaysYear)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboCompound)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAYear)
        Me.Controls.Add(Me.txtInterestRate)
        Me.Controls.Add(Me.txtAmount)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form1"
        Me.Text = "WM Mortgage Calculator"
        Me.ResumeLayout(False)

    End Sub

End Class
