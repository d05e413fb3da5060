' A Windows Mobile loan calculator form that turns its text fields into a payment, total interest,
' average interest share and a monthly sum with extras. It also fills a table of payments as one
' chosen input steps upward, copies a report to the clipboard, and saves or loads input sets as
' comma-separated ".cmo" files. ValidUsage runs first on load and sets m_bReady from registry
' values; both calculation routines return at once while it is false. Every input change goes
' through CalAll, which m_bReceiveEventNow gates so that bulk field updates at startup or during a
' profile load do not recalculate per field. DoCal stores the compound index in the registry, and
' Form1_Load reads it back to restore the combo.
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.WindowsCE.Forms

Public Class Form1

    ''' <summary>
    ''' Decides m_bReady and m_bRegistered from the registry. A stored code equal to m_nRegCode
    ''' means registered. Without one, a trial count governs: an empty count writes "9" and allows
    ''' use, a single digit above zero allows use and stores one less, and "0" or any longer value
    ''' blocks. Traced from an empty count, launches read empty, 9, 8 … 1, so ten launches are
    ''' allowed and the one reading "0" is blocked.
    ''' </summary>
    Private Sub ValidUsage()
        Dim regKey As RegistryKey
        Dim regPass As String
        Dim regCount As String

        m_bReady = False
        m_bRegistered = False
        m_sAppVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()

        m_sUnitID = m_common.GetDeviceId()
        m_nRegCode = m_common.CalculateRPNCodeHG(m_sUnitID, 2004)

        ' Creates the path if it is missing and releases the handle at once, so only the existence
        ' of the key is kept.
        regKey = Registry.CurrentUser.CreateSubKey(m_regPath)
        regKey.Close()


        regPass = m_common.getStrRegSubKey(regMainKey, regNamePass, m_regPath)

        regCount = m_common.getStrRegSubKey(regMainKey, regNameCount, m_regPath)

        If regPass.Length > 0 Then
            If CInt(regPass) = m_nRegCode Then
                m_bReady = True
                m_bRegistered = True

                ' A registered copy hides and disables the registration menu entry; DoRegister
                ' does not do this, so it takes effect on the next launch.
                Me.MenuItem4.Enabled = False
                Me.MenuItem4.Text = ""
            Else
                m_bReady = False
                m_bRegistered = False
            End If
        Else
            m_bRegistered = False
            If regCount.Length = 0 Then
                m_bReady = True
                ' The launch that finds no count is itself allowed and does not use up a count.
                m_common.CreateRegKey(regMainKey, regNameCount, "9", m_regPath)
            ElseIf regCount.Length = 1 Then
                Dim nTime As Integer
                nTime = CInt(regCount)
                If nTime > 0 Then
                    m_bReady = True
                    ' Example: a stored "3" allows this launch and stores 2.
                    m_common.CreateRegKey(regMainKey, regNameCount, nTime - 1, m_regPath)
                Else
                    m_bReady = False
                End If
            ElseIf regCount.Length > 1 Then
                ' A count of two or more characters, such as "10", blocks use rather than being
                ' parsed.
                m_bReady = False
            End If
        End If

        ' A registered copy shows nothing here. Otherwise the message says whether the trial still
        ' runs, and it always includes the device ID.
        If Not m_bRegistered Then
            If m_bReady Then
                Dim msStr As String
                msStr = "Dismiss this information and continue to use the trial version."
                MessageBox.Show("This is an unregistered copy. Please include the following ID as your device ID when you make a purchase: " + m_sUnitID + vbCrLf + vbCrLf + msStr)
            Else
                Dim msStr As String
                msStr = "! ! ! ! ! ! ! ! ! ! ! ! ! ! ! !" + vbCrLf _
                      + "YOU ARE NO LONGER ABLE TO USE IT. PLEASE KINDLY REGISTER" + vbCrLf _
                      + "! ! ! ! ! ! ! ! ! ! ! ! ! ! ! !"
                MessageBox.Show(msStr + vbCrLf + vbCrLf + "Please include the following ID as your device ID when you make a purchase: " + m_sUnitID + vbCrLf)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Compares the typed code with m_nRegCode. Text that does not parse, including an empty entry,
    ''' becomes 0 through the Catch. On a match, the typed text is stored under NP so that
    ''' ValidUsage accepts it next launch, and both flags are set so that calculation works at once,
    ''' from the next input change.
    ''' </summary>
    Public Sub DoRegister()
        Dim regID As String
        Dim msStr As String
        Dim regCodeNow As Integer

        msStr = ("Your device application id is " + vbCrLf + m_sUnitID _
                    + vbCrLf + "Please input your activation code: ")

        regID = InputBox(msStr)
        Try
            regCodeNow = CInt(regID)
        Catch ex As Exception
            regCodeNow = 0
        End Try

        If m_nRegCode = regCodeNow Then
            m_common.CreateRegKey(regMainKey, regNamePass, regID, m_regPath)
            MsgBox("Registered Successfully")
            m_bReady = True
            m_bRegistered = True

        Else
            MsgBox("The code is not correct")
        End If
    End Sub
    ''' <summary>
    ''' Depends on m_sAppVersion and m_sUnitID, which ValidUsage fills during load.
    ''' </summary>
    Public Sub ShowAbout()
        Dim about As String
        about = "Mortgage Calculator " + m_sAppVersion
        about += vbCrLf + vbCrLf + "Device ID: " + m_sUnitID + vbCrLf + vbCrLf
        about += "Hope you enjoy the Mortgage Caculator!" + vbCrLf _
               + "Calculation Result For Reference Only. Developer is not liable for any damages that result from the use of the software." + vbCrLf _
               + "License is granted to the device." + vbCrLf + vbCrLf _
               + "Zenlerio Copyright 2007 ALL RIGHTS RESERVED." + vbCrLf _
               + "http://www.mortgage-tools.example" + vbCrLf _
               + "Email: support@mortgage-tools.example" + vbCrLf + vbCrLf

        MessageBox.Show(about)
    End Sub
    ''' <summary>
    ''' Rebuilds m_ProfileArray with the bare file names of the ".cmo" files in m_sDir, growing it
    ''' by one per file. FormProfile returns positions into this array, so it must stay unchanged
    ''' between setArray and the load or delete that uses the position.
    ''' </summary>
    Private Sub GetProfiles()
        ' A bound of -1 gives a zero-length array, so a folder with no profiles yields an empty
        ' list rather than Nothing.
        ReDim m_ProfileArray(-1)
        Dim di As New DirectoryInfo(m_sDir)
        Dim aryFi As FileInfo() = di.GetFiles("*.cmo")
        Dim fi As FileInfo
        Dim nI As Integer = 0

        For Each fi In aryFi
            ReDim Preserve m_ProfileArray(nI)
            m_ProfileArray(nI) = fi.Name
            nI = nI + 1
        Next fi

    End Sub
    ''' <summary>
    ''' Fields convert to Double implicitly, so empty or non-numeric text throws. The empty Catch
    ''' then leaves whatever the outputs showed before. When the text parses, the result comes from
    ''' one of three payment formulas chosen by compound index and payments per year.
    ''' </summary>
    Private Sub DoCal()
        If Not m_bReady Then
            Return
        End If

        Try
            Dim fInter As Double ' The interest
            Dim fAmount As Double
            Dim fAYear As Double   ' The year to pay.
            Dim fPYear As Double
            Dim fMonthlyI As Double
            Dim fPay As Double
            Dim fTax As Double
            Dim fPC As Double
            Dim fInsurance As Double
            Dim fSUM As Double
            Dim fCaseCode As Integer

            fInter = txtInterestRate.Text
            fAmount = txtAmount.Text
            fAYear = txtAYear.Text
            fPYear = txtPaysYear.Text

            fCaseCode = cboCompound.SelectedIndex
            ' A nonzero index first turns the nominal rate into its monthly-compounded equivalent,
            ' in percent.
            If (fCaseCode <> 0) Then
                fInter = convertToMonthlyCompound(fInter / 100, fCaseCode) * 100
            End If

            ' Standard annuity for monthly compounding with monthly payments. Example: 100000 at
            ' 6% over 25 years gives i = 0.005 and pay = 500 / (1 - 1.005^-300), about 644.30.
            If ((fCaseCode = 0) And (fPYear = 12)) Then
                fMonthlyI = fInter / (1200)
                fPay = fAmount * fMonthlyI / (1 - (System.Math.Pow(1 + fMonthlyI, (-12) * (fAYear))))
            ElseIf (fCaseCode = 5) Then 'interest only
                fPay = fAmount * (fInter / 100 / fPYear)
            Else
                ' Covers monthly compounding with payments other than 12 per year, and indexes 1
                ' to 4 after conversion. Per-payment rate i = (1 + r/12.09)^(12.09/payments) - 1.
                ' The discount factor uses (1 + r/12.09)^(years*12.09), which equals (1 +
                ' i)^(years*payments), so the term is still counted in payments.
                Dim fNShouldb As Double
                fNShouldb = 12.09 'adjusted from 12 so that result to be more accurate
                fMonthlyI = System.Math.Pow((fInter / 100 / fNShouldb + 1), (1 / (fPYear / fNShouldb))) - 1
                fPay = fAmount * (fMonthlyI / (1 - (1 / (System.Math.Pow((fInter / 100 / fNShouldb + 1), (fAYear * fNShouldb))))))


            End If

            Dim fInters As Double
            Dim fAverage As Double

            ' fPC first holds the total paid over the term. Continuing the 644.30 example: 193290
            ' total, 93290 interest, an average of 310.97 per payment, shown as 48.3% of the
            ' payment.
            fPC = fPay * fPYear * fAYear
            fInters = fPC - fAmount
            fAverage = fInters / (fPYear * fAYear)
            ' The "#.00" format drops a leading zero, so 0.5 shows as ".50".
            txtResult.Text = String.Format("{0:#.00}", fPay)
            txtAllInterest.Text = String.Format("{0:#.00}", fInters)
            txtInterestPerPay.Text = String.Format("{0:#.00}", fAverage) + " (" + String.Format("{0:#.#}", fAverage / fPay * 100) + "%)"

            ' For interest-only payments the principal is never repaid, so the totals above are
            ' blanked rather than shown.
            If fCaseCode = 5 Then
                txtAllInterest.Text = ""
                txtInterestPerPay.Text = ""
            End If

            '' For Tax..
            fTax = txtTax.Text
            ' fPC is reused for the "others" amount. An empty tax, insurance or others field
            ' throws, which skips the sum and the saving of the compound type below.
            fInsurance = txtInsurance.Text
            fPC = txtOthers.Text
            fSUM = fPay + fTax + fInsurance + fPC

            txtSum.Text = String.Format("{0:#.00}", fSUM)
            ' Reached only when every field parsed. Form1_Load reads this value back on the next
            ' start.
            m_nType = fCaseCode
            m_common.CreateRegKey(regMainKey, regNameType, CStr(m_nType), m_regPath)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Fills lvAll with twelve loop passes. Pass 0 only sets the column header, pass 1 adds a row
    ''' for the current inputs, and passes 2 to 11 each add txtValue to the chosen input first.
    ''' Example: amount 100000 with step 5000 gives eleven rows, 100000 to 150000. Interest-only,
    ''' compounding and extras work as in DoCal.
    ''' </summary>
    Private Sub doFluctuationCal()
        If Not m_bReady Then
            Return
        End If

        Dim fInter As Double ' The interest
        Dim fAmount As Double
        Dim fAYear As Double   ' The year to pay.
        Dim fPYear As Double
        Dim fCaseCode As Integer
        Dim fChange As Double
        Dim fPay As Double
        Dim maxLoop As Integer = 10
        Dim fCount As Integer
        Dim fMonthlyI As Double
        Dim fNShouldb As Double
        Dim fCalcInter As Double

        Try
            fInter = txtInterestRate.Text
            fAmount = txtAmount.Text
            fAYear = txtAYear.Text
            fPYear = txtPaysYear.Text
            fCaseCode = cboCompound.SelectedIndex
            fChange = txtValue.Text

            Dim s1 As String
            s1 = ""
            ' All fields are read before this Clear, so a parse failure leaves the previous table
            ' in place.
            lvAll.Items.Clear()

            For fCount = 0 To maxLoop + 1
                Select Case cboTypeF.SelectedIndex
                    Case 0
                        If fCount > 1 Then
                            fInter = fChange + fInter
                        ElseIf fCount = 0 Then
                            lvAll.Columns(0).Text = "Interest(%)"
                            ' Jumps to the label just before Next, so pass 0 adds no row.
                            GoTo CONTLP
                        End If
                        s1 = String.Format("{0:#.00}", fInter)
                    Case 1
                        If fCount > 1 Then
                            fAmount = fChange + fAmount
                        ElseIf fCount = 0 Then
                            lvAll.Columns(0).Text = "Loan-Amount"
                            GoTo CONTLP
                        End If
                        s1 = String.Format("{0:#}", fAmount)
                    Case 2
                        If fCount > 1 Then
                            fAYear = fChange + fAYear
                        ElseIf fCount = 0 Then
                            lvAll.Columns(0).Text = "Amortiz(yr)"
                            GoTo CONTLP
                        End If
                        s1 = String.Format("{0:#.00}", fAYear)
                End Select

                ' The stepped value stays a nominal percent; each pass converts a copy, so steps
                ' add to the rate the user typed and not to its converted form.
                fCalcInter = fInter
                If fCaseCode <> 0 Then
                    fCalcInter = convertToMonthlyCompound(fInter / 100, fCaseCode) * 100
                End If

                If ((fCaseCode = 0) And (fPYear = 12)) Then
                    fMonthlyI = fCalcInter / (1200)
                    fPay = fAmount * fMonthlyI / (1 - (System.Math.Pow(1 + fMonthlyI, (-12) * (fAYear))))
                ElseIf (fCaseCode = 5) Then 'interest only
                    fPay = fAmount * (fCalcInter / 100 / fPYear)
                Else

                    fNShouldb = 12.09 'adjusted from 12 so that result to be more accurate
                    fMonthlyI = System.Math.Pow((fCalcInter / 100 / fNShouldb + 1), (1 / (fPYear / fNShouldb))) - 1
                    fPay = fAmount * (fMonthlyI / (1 - (1 / (System.Math.Pow((fCalcInter / 100 / fNShouldb + 1), (fAYear * fNShouldb))))))
                End If

                Dim s2 As String

                s2 = String.Format("{0:#.00}", fPay)
                Dim lvv As New ListViewItem(s1)
                lvv.SubItems.Add(s2)
                lvAll.Items.Add(lvv)
CONTLP:
            Next fCount

        Catch ex As Exception

        End Try


    End Sub

    '================interest_type 0: monthly, 1: semi-annual (canada), 2: quarterly, 3:year
    '================return the converted monthly compounded interest
    Public Function convertToMonthlyCompound(ByVal dTheInte As Double, ByVal nInteType As Integer) As Double
        Dim fCompoundsPerYear As Double
        Dim lDInterest As Double

        ' Index 4 maps to 365 compounds per year, beyond the four types listed above.
        Select Case nInteType 'number of compound per year
            Case 0
                fCompoundsPerYear = 12
            Case 1
                fCompoundsPerYear = 2
            Case 2
                fCompoundsPerYear = 4
            Case 3
                fCompoundsPerYear = 1
            Case 4
                fCompoundsPerYear = 365
            Case Else
                fCompoundsPerYear = 12
        End Select

        ' Converts a nominal rate compounded fCompoundsPerYear times a year into the
        ' monthly-compounded nominal rate with the same yearly effect: ((1 + r/n)^(n/12) - 1) * 12.
        ' For example, 0.06 semi-annual gives (1.03^(1/6) - 1) * 12, about 0.05926. The input is a
        ' fraction, not a percent. Index 0, index 5 and any unknown index use 12, so the rate comes
        ' back unchanged.
        lDInterest = (Math.Exp(fCompoundsPerYear / 12 * Math.Log(dTheInte / fCompoundsPerYear + 1)) - 1) * 12
        Return lDInterest
    End Function

    ''' <summary>
    ''' ValidUsage must run first because the device ID and m_bReady are used by everything after
    ''' it. Failures to create the data folder are ignored here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ValidUsage()

        Dim ret As String

        Try
            If Not Directory.Exists(m_sDir) Then
                Directory.CreateDirectory(m_sDir)
            End If
        Catch ex As Exception

        End Try

        m_sProfile = ""

        '-- Set text box to allow numbers and decimals only
        InputModeEditor.SetInputMode(txtAmount, InputMode.Numeric)
        InputModeEditor.SetInputMode(txtInterestRate, InputMode.Numeric)
        InputModeEditor.SetInputMode(txtAYear, InputMode.Numeric)
        InputModeEditor.SetInputMode(txtPaysYear, InputMode.Numeric)

        InputModeEditor.SetInputMode(txtTax, InputMode.Numeric)
        InputModeEditor.SetInputMode(txtInsurance, InputMode.Numeric)
        InputModeEditor.SetInputMode(txtOthers, InputMode.Numeric)
        InputModeEditor.SetInputMode(txtValue, InputMode.Numeric)

        ret = m_common.getStrRegSubKey(regMainKey, regNameType, m_regPath)
        m_nType = 0
        Try
            ' Mod 6 keeps a valid value in 0..5: a stored "7" becomes 1. Text that does not parse
            ' leaves 0.
            m_nType = CInt(ret) Mod 6
        Catch ex As Exception

        End Try

        ' In VB, Mod keeps the sign of the dividend, so "-3" gives -3, which is clamped here.
        If m_nType < 0 Then
            m_nType = 0
        End If
        ' This fires cboCompound's handler, but m_bReceiveEventNow is still False, so nothing is
        ' calculated yet.
        cboCompound.SelectedIndex = m_nType
        ' Setting cboTypeF fires its handler, which fills txtValue, sets m_bReceiveEventNow and
        ' calculates. DoCal saves the compound type, so this comes after the saved type is read.
        Me.cboTypeF.SelectedIndex = 1
        m_bReceiveEventNow = True
        CalAll()
    End Sub
    ''' <summary>
    ''' Returns while m_bReceiveEventNow is False, which holds before the first cboTypeF selection
    ''' and during a profile load.
    ''' </summary>
    Private Sub CalAll()
        If Not m_bReceiveEventNow Then
            Return
        End If
        DoCal()
        doFluctuationCal()
    End Sub
    ''' <summary>
    ''' Every input handler below recalculates both the summary and the table on each change.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        CalAll()
    End Sub

    Private Sub cboCompound_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCompound.SelectedIndexChanged
        CalAll()
    End Sub

    Private Sub txtInterestRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInterestRate.TextChanged
        CalAll()
    End Sub

    Private Sub txtAYear_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAYear.TextChanged
        CalAll()
    End Sub

    Private Sub txtPaysYear_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPaysYear.TextChanged
        CalAll()
    End Sub

    Private Sub txtTax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTax.TextChanged
        CalAll()
    End Sub

    Private Sub txtInsurance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInsurance.TextChanged
        CalAll()
    End Sub

    Private Sub txtOthers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOthers.TextChanged
        CalAll()
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        CalAll()
    End Sub

    ''' <summary>
    ''' Sets a default step for the chosen variable: 0.5 rate points, 5000 of amount or one year.
    ''' Writing txtValue fires its own handler, which is gated by the flag on first load; the final
    ''' CalAll then computes once with the new step.
    ''' </summary>
    Private Sub cboTypeF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTypeF.SelectedIndexChanged
        Select Case cboTypeF.SelectedIndex
            Case 0
                txtValue.Text = "0.5"
            Case 1
                txtValue.Text = "5000"
            Case 2
                txtValue.Text = "1.0"
        End Select

        m_bReceiveEventNow = True
        CalAll()
    End Sub

    ''' <summary>
    ''' Builds a report from the displayed text of every field and result, then the table with a
    ''' tab-separated header row, and puts it on the clipboard. Blanked interest-only results appear
    ''' empty.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim fCount As Integer
        Dim lvTemp As ListViewItem

        Dim s1 As String
        s1 = ""

        s1 = s1 + "Interest Rate: " + txtInterestRate.Text + "%" + vbCrLf
        s1 = s1 + "Loan Amount: " + txtAmount.Text + vbCrLf
        s1 = s1 + "Amortization (year):" + txtAYear.Text + vbCrLf
        s1 = s1 + "Payments per year: " + txtPaysYear.Text + vbCrLf
        s1 = s1 + "Compound Type: " + cboCompound.Text + vbCrLf
        s1 = s1 + "#Regular Pay: " + txtResult.Text + vbCrLf
        s1 = s1 + "#All Interest at Pay-off: " + txtAllInterest.Text + vbCrLf
        s1 = s1 + "#Average Interest Portion: " + txtInterestPerPay.Text + vbCrLf
        s1 = s1 + "Insurance: " + txtInsurance.Text + vbCrLf
        s1 = s1 + "Tax: " + txtTax.Text + vbCrLf
        s1 = s1 + "Others: " + txtOthers.Text + vbCrLf
        s1 = s1 + "#SUM: " + txtSum.Text + vbCrLf + vbCrLf

        s1 = s1 + lvAll.Columns(0).Text + vbTab + lvAll.Columns(1).Text + vbCrLf

        For fCount = 0 To lvAll.Items.Count - 1
            lvTemp = lvAll.Items.Item(fCount)
            s1 = s1 + lvTemp.Text + vbTab + lvTemp.SubItems(1).Text + vbCrLf
        Next fCount

        Clipboard.SetDataObject(s1)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Application.Exit()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CalAll()
    End Sub

    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ShowAbout()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        DoRegister()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        txtAmount.Focus()
    End Sub

    ''' <summary>
    ''' Shows the profile dialog modally, then acts on its result. Action 1 loads the file at
    ''' m_nPos, and action 2 deletes it. A negative position does nothing.
    ''' </summary>
    Private Sub MenuManageProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuManageProfile.Click
        GetProfiles()

        Dim fp As New FormProfile
        fp.setArray(m_ProfileArray)


        fp.ShowDialog()
        Try

            ' load from profile
            If (fp.m_nAction = 1) And (fp.m_nPos >= 0) Then
                Dim nField As Integer
                Dim nCompound As Integer

                Dim sContent As String
                Dim sName As String
                Dim sToken As String
                ' Remembered so that the next save offers the same name.
                m_sProfile = m_ProfileArray(fp.m_nPos)

                sName = m_sDir + "\" + m_ProfileArray(fp.m_nPos)
                sContent = m_common.GetFileContents(sName, "")
                ' Later calls pass an empty string and rely on the tokenizer to continue through
                ' the content given in this first call.
                sToken = m_common.StrTok(sContent, ",", False, False, """", "\")
                nField = 0
                nCompound = 0
                ' Stops the eight field writes from each triggering a full recalculation; one runs
                ' after the loop.
                m_bReceiveEventNow = False
                ' Fields come in the order MenuSaveProfile writes them: rate, amount, years,
                ' payments per year, compound index, tax, insurance, others. Tokens after the
                ' eighth are ignored, and the loop stops at the first empty token. Round-tripping
                ' through CDbl normalises text, so "6.50" shows as "6.5".
                Do Until sToken = ""
                    Select Case nField
                        Case 0
                            txtInterestRate.Text = CDbl(sToken)
                        Case 1
                            txtAmount.Text = CDbl(sToken)
                        Case 2
                            txtAYear.Text = CDbl(sToken)
                        Case 3
                            txtPaysYear.Text = CDbl(sToken)
                        Case 4
                            nCompound = CInt(sToken)
                        Case 5
                            txtTax.Text = CDbl(sToken)
                        Case 6
                            txtInsurance.Text = CDbl(sToken)
                        Case 7
                            txtOthers.Text = CDbl(sToken)
                    End Select
                    nField = nField + 1
                    sToken = m_common.StrTok("", ",", False, False, """", "\")
                Loop
                ' An index outside the combo range throws, and the Catch ends the load with the
                ' fields already set and calculation turned back on.
                cboCompound.SelectedIndex = nCompound
                m_bReceiveEventNow = True
                CalAll()
            End If

            ' delete profile
            If (fp.m_nAction = 2) And (fp.m_nPos >= 0) Then
                Dim sName As String
                ' Cleared so that a later save does not offer the deleted name.
                m_sProfile = ""
                sName = m_sDir + "\" + m_ProfileArray(fp.m_nPos)
                File.Delete(sName)
            End If
        Catch ex As Exception
            ' A token that fails CDbl lands here, so calculation is switched back on even though
            ' the load was cut short.
            m_bReceiveEventNow = True
        End Try
        fp.Dispose()
    End Sub

    ''' <summary>
    ''' Offers the last loaded or saved name by default. Cancel or a blank entry aborts. The content
    ''' is the raw text of the fields, unvalidated, in the order the loader reads it.
    ''' </summary>
    Private Sub MenuSaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveProfile.Click
        Dim sName As String
        sName = InputBox("Enter profile name", "Profile Name", m_sProfile)
        sName = sName.Trim
        If sName.Length < 1 Then
            MessageBox.Show("There is no name specified. Aborted." & vbCrLf)
            Return
        End If

        ' Appends the extension only when ".cmo" appears nowhere in the name, so "a.cmo.txt" is
        ' kept as typed.
        If sName.IndexOf(".cmo") < 0 Then
            sName = sName & ".cmo"
        End If

        ' After appending, any other name is at least five characters, so this catches a name that
        ' was just ".cmo".
        If sName.Length < 5 Then
            MessageBox.Show("There is no name specified. Aborted." & vbCrLf)
            Return
        End If
        Dim sContent As String
        sContent = String.Format("{0},{1},{2},{3},{4},{5},{6},{7}", txtInterestRate.Text, txtAmount.Text, txtAYear.Text, txtPaysYear.Text, cboCompound.SelectedIndex, txtTax.Text, txtInsurance.Text, txtOthers.Text)

        m_common.SaveTextToFile(sContent, m_sDir + "\" + sName, "")
        m_sProfile = sName
        MessageBox.Show("Profile saved successfully" & vbCrLf)
    End Sub


    ''' <summary>
    ''' Filled in ValidUsage and shown in the trial, registration and about messages.
    ''' </summary>
    Private m_sUnitID As String
    ''' <summary>
    ''' Computed from the device ID in ValidUsage; DoRegister and the stored NP value are checked
    ''' against it.
    ''' </summary>
    Private m_nRegCode As Integer
    ''' <summary>
    ''' Registry path for every value read or written here, under the current user hive.
    ''' </summary>
    Private Const m_regPath As String = "SOFTWARE\MCCM104"
    Private Const regMainKey As String = "GENERAL"
    ''' <summary>
    ''' Value names passed to the m_common registry helpers: NC holds the trial count, NP the
    ''' activation code and NTT the last compound index.
    ''' </summary>
    Private Const regNameCount As String = "NC"
    Private Const regNamePass As String = "NP"
    Private Const regNameType As String = "NTT"
    ''' <summary>
    ''' When False, DoCal and doFluctuationCal return without touching any output.
    ''' </summary>
    Private m_bReady As Boolean
    Private m_bRegistered As Boolean
    Private m_common As Zenlerio.WMCommon.General = New Zenlerio.WMCommon.General()
    Private m_sAppVersion As String
    ''' <summary>
    ''' Holds the ".cmo" profile files; Form1_Load creates it when missing.
    ''' </summary>
    Private m_sDir As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\WMCalculator"
    ''' <summary>
    ''' Starts False so that control events raised during load do not calculate before setup
    ''' finishes.
    ''' </summary>
    Private m_bReceiveEventNow As Boolean = False
    Private m_nType As Integer
    ''' <summary>
    ''' Bare file names in folder order; positions from FormProfile index into this array.
    ''' </summary>
    Private m_ProfileArray() As String
    Private m_sProfile As String

End Class
