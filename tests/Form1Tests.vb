Imports System.IO

''' <summary>
''' What Form1 does, each through its menu items and fields as the program joins them, on one Form1
''' started as at the program's start. Every start uses up one of the trial runs, so the tests that
''' start more come last: the trial runs out, then Close ends the program.
''' </summary>
<TestCaseOrderer("MCalculator.Tests.WrittenOrder", "MCalculator.Tests")>
Public Class Form1Tests
    Private Shared ReadOnly common As New Zenlerio.WMCommon.General()
    ''' <summary>
    ''' The profile dialog lists, and the tests look for, the ".cmo" files in this folder under the
    ''' user's application data.
    ''' </summary>
    Private Shared ReadOnly profileDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "WMCalculator")
    ''' <summary>
    ''' Shared because xUnit builds a new class instance per test, so one Form1 serves every test;
    ''' firstSaid holds what that single start showed.
    ''' </summary>
    Private Shared started As Form1
    Private Shared firstSaid As List(Of String)

    Private Shared ReadOnly Property Main As Form1
        Get
            ' Only the first access starts the form, and the constructor touches Main before the
            ' first test body, so the first test sees the start's message.
            If started Is Nothing Then
                started = Start(firstSaid)
            End If
            Return started
        End Get
    End Property

    ''' <summary>
    ''' Show runs inside Answer so the trial message shown during start-up is captured and
    ''' dismissed; every call counts as one program start and lowers the stored trial count.
    ''' </summary>
    Private Shared Function Start(ByRef said As List(Of String)) As Form1
        Dim program As New Form1()
        said = Answer(Sub() program.Show())
        Return program
    End Function

    ''' <summary>
    ''' The tests find the remaining trial count under "NC", the registration under "NP" and the
    ''' compound type under "NTT".
    ''' </summary>
    Private Shared Function Setting(ByVal name As String) As String
        Return common.getStrRegSubKey("GENERAL", name, "SOFTWARE\MCCM104")
    End Function

    ''' <summary>
    ''' Runs inside the FormProfile dialog; First throws if no item has this text, and closing the
    ''' dialog lets the modal call in Answer return.
    ''' </summary>
    Private Shared Sub Pick(ByVal p As FormProfile, ByVal name As String, ByVal item As MenuItem)
        Dim chosen As ListViewItem = p.lvProfiles.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name)
        chosen.Selected = True
        chosen.Focused = True
        item.PerformClick()
        p.Close()
    End Sub

    ''' <summary>
    ''' The typed name answers the name prompt; the messages that follow are ignored.
    ''' </summary>
    Private Shared Sub Save(ByVal name As String)
        Answer(Sub() Main.MenuSaveProfile.PerformClick(), name)
    End Sub

    ''' <summary>Each test begins from the example: 6% of 100000 over 25 years, 12 a year, monthly.</summary>
    Public Sub New()
        ' Each input change recalculates at once, so tests can read results right after setting
        ' text; cboTypeF index 1 gives the Loan-Amount table.
        Main.txtInterestRate.Text = "6"
        Main.txtAmount.Text = "100000"
        Main.txtAYear.Text = "25"
        Main.txtPaysYear.Text = "12"
        Main.txtTax.Text = "0"
        Main.txtInsurance.Text = "0"
        Main.txtOthers.Text = "0"
        Main.cboCompound.SelectedIndex = 0
        Main.cboTypeF.SelectedIndex = 1
    End Sub

    <Fact>
    Sub StartShowsTheTrialMessageWithTheDeviceIdAndStoresNine()
        ' Holds only when this test runs first in written order, since "9" is the count left after
        ' the one start.
        Assert.True(Main.Visible)
        Assert.Equal("WM Mortgage Calculator", Main.Text)
        Dim said As String = Assert.Single(firstSaid)
        Assert.StartsWith("This is an unregistered copy.", said)
        Assert.Contains(common.GetDeviceId(), said)
        Assert.Equal("9", Setting("NC"))
    End Sub

    <Fact>
    Sub DeviceIdIsCAndSevenHexDigitsTheSameOnEachCall()
        Dim id As String = common.GetDeviceId()
        ' C followed by seven upper-case hex digits, and a second General instance must give the
        ' same id.
        Assert.Matches("^C[0-9A-F]{7}$", id)
        Assert.Equal(id, New Zenlerio.WMCommon.General().GetDeviceId())
    End Sub

    <Fact>
    Sub PaymentOfTheExampleWithTaxInsuranceAndOthers()
        Main.txtTax.Text = "100"
        Main.txtInsurance.Text = "50"
        Main.txtOthers.Text = "25"
        ' 100000 at 0.5% a month over 300 payments gives 644.30; 300 × 644.30 − 100000 ≈ 93290.42,
        ' which over 300 pays is 310.97, 48.3% of 644.30; 644.30 + 100 + 50 + 25 = 819.30.
        Assert.Equal("644.30", Main.txtResult.Text)
        Assert.Equal("93290.42", Main.txtAllInterest.Text)
        Assert.Equal("310.97 (48.3%)", Main.txtInterestPerPay.Text)
        Assert.Equal("819.30", Main.txtSum.Text)
    End Sub

    <Theory>
    <InlineData(0, "Interest(%)", "6.00", "11.00", "980.11")>
    <InlineData(1, "Loan-Amount", "100000", "150000", "966.45")>
    <InlineData(2, "Amortiz(yr)", "25.00", "35.00", "570.19")>
    Sub FluctuationTableHasElevenStepsOfTheChosenInput(ByVal type As Integer, ByVal header As String, ByVal first As String, ByVal last As String, ByVal lastPay As String)
        Main.cboTypeF.SelectedIndex = type
        ' Row 0 is the current input and row 10 the tenth step: 0.5 points of interest, 5000 of
        ' amount or one year of amortization per step.
        Assert.Equal(header, Main.lvAll.Columns(0).Text)
        Assert.Equal(11, Main.lvAll.Items.Count)
        Assert.Equal(first, Main.lvAll.Items(0).Text)
        Assert.Equal("644.30", Main.lvAll.Items(0).SubItems(1).Text)
        Assert.Equal(last, Main.lvAll.Items(10).Text)
        Assert.Equal(lastPay, Main.lvAll.Items(10).SubItems(1).Text)
    End Sub

    <Fact>
    Sub CopyPutsInputsResultsAndTableOnTheClipboard()
        ' The copied text lists inputs, then results, then the table as tab-separated rows each
        ' ending in CRLF, the last being 150000.
        Main.MenuItem6.PerformClick()
        Dim text As String = Clipboard.GetText()
        Assert.StartsWith("Interest Rate: 6%" & vbCrLf & "Loan Amount: 100000" & vbCrLf, text)
        Assert.Contains("#Regular Pay: 644.30" & vbCrLf, text)
        Assert.Contains("Loan-Amount" & vbTab & "Reg Pay" & vbCrLf & "100000" & vbTab & "644.30" & vbCrLf, text)
        Assert.EndsWith("150000" & vbTab & "966.45" & vbCrLf, text)
    End Sub

    <Fact>
    Sub ManageProfilesWithNoProfileSaysSo()
        ' Emptying the folder leaves the dialog with nothing to list, so Open and Delete both
        ' report the same message.
        For Each file As String In Directory.GetFiles(profileDir, "*.cmo")
            IO.File.Delete(file)
        Next
        Dim said As List(Of String) = Answer(Sub() Main.MenuManageProfile.PerformClick(), _
                                              choose:=Sub(p)
                                                          p.MenuOpenProfile.PerformClick()
                                                          p.MenuDelete.PerformClick()
                                                          p.Close()
                                                      End Sub)
        ' Skip(1) drops the first captured text, which belongs to the profile dialog itself.
        Assert.Equal({"There is no profile yet" & vbCrLf & vbCrLf, "There is no profile yet" & vbCrLf & vbCrLf}, said.Skip(1))
    End Sub

    <Fact>
    Sub SaveProfileWritesTheInputsUnderTheTypedName()
        Main.txtInterestRate.Text = "5.5"
        Dim said As List(Of String) = Answer(Sub() Main.MenuSaveProfile.PerformClick(), "home")
        Assert.Equal({"Enter profile name", "Profile saved successfully" & vbCrLf}, said)
        ' The file is one comma-separated line of eight fields, starting with rate, amount, years
        ' and pays as typed.
        Assert.Equal("5.5,100000,25,12,0,0,0,0", File.ReadAllText(Path.Combine(profileDir, "home.cmo")))
    End Sub

    <Theory>
    <InlineData("  ")>
    <InlineData(".cmo")>
    Sub SaveProfileWithoutANameIsAborted(ByVal name As String)
        ' A name of only spaces and the bare extension both count as no name, and no file named
        ' just ".cmo" may appear.
        Dim said As List(Of String) = Answer(Sub() Main.MenuSaveProfile.PerformClick(), name)
        Assert.Equal("There is no name specified. Aborted." & vbCrLf, said.Last())
        Assert.False(File.Exists(Path.Combine(profileDir, ".cmo")))
    End Sub

    <Fact>
    Sub ManageProfilesOpensTheChosenProfileAndRecalculates()
        Main.txtInterestRate.Text = "5"
        Main.txtAmount.Text = "200000"
        Main.txtAYear.Text = "20"
        Main.txtTax.Text = "10"
        Main.cboCompound.SelectedIndex = 1
        Save("other")
        Dim pay As String = Main.txtResult.Text
        ' Switching back to compound 0 changes the payment to 1319.91, the figure for 200000 at 5%
        ' over 20 years monthly, so only a real reload can bring back pay.
        Main.cboCompound.SelectedIndex = 0
        Assert.Equal("1319.91", Main.txtResult.Text)

        Answer(Sub() Main.MenuManageProfile.PerformClick(), choose:=Sub(p) Pick(p, "other.cmo", p.MenuOpenProfile))
        Assert.Equal({"5", "200000", "20", "12", "10"}, {Main.txtInterestRate.Text, Main.txtAmount.Text, Main.txtAYear.Text, Main.txtPaysYear.Text, Main.txtTax.Text})
        Assert.Equal(1, Main.cboCompound.SelectedIndex)
        Assert.Equal(pay, Main.txtResult.Text)

        ' The comma in the amount lands inside a comma-separated file, so after opening it the
        ' test re-enters the inputs and checks that the form still calculates 1319.91.
        Main.txtAmount.Text = "200,000"
        Save("comma")
        Answer(Sub() Main.MenuManageProfile.PerformClick(), choose:=Sub(p) Pick(p, "comma.cmo", p.MenuOpenProfile))
        Main.txtAmount.Text = "200000"
        Main.txtAYear.Text = "20"
        Main.txtPaysYear.Text = "12"
        Main.cboCompound.SelectedIndex = 0
        Assert.Equal("1319.91", Main.txtResult.Text)
    End Sub

    <Fact>
    Sub ManageProfilesDeletesTheChosenProfile()
        Save("gone")
        Assert.True(File.Exists(Path.Combine(profileDir, "gone.cmo")))
        Answer(Sub() Main.MenuManageProfile.PerformClick(), choose:=Sub(p) Pick(p, "gone.cmo", p.MenuDelete))
        Assert.False(File.Exists(Path.Combine(profileDir, "gone.cmo")))
    End Sub

    <Fact>
    Sub ManageProfilesWithNothingChosenSaysSo()
        ' Saving first makes sure the list is not empty, so the message comes from the missing
        ' focus and not from an empty folder.
        Save("any")
        Dim said As List(Of String) = Answer(Sub() Main.MenuManageProfile.PerformClick(), _
                                              choose:=Sub(p)
                                                          For Each item As ListViewItem In p.lvProfiles.Items
                                                              ' Only Focused is cleared, and that alone is enough
                                                              ' for Open to report that nothing is chosen.
                                                              item.Focused = False
                                                          Next
                                                          p.MenuOpenProfile.PerformClick()
                                                          p.Close()
                                                      End Sub)
        Assert.Equal("No profile selected" & vbCrLf & vbCrLf, said.Last())
    End Sub

    <Fact>
    Sub RegisterRefusesAWrongCode()
        ' The first text is the prompt with the device id; after the refusal nothing is stored
        ' under NP.
        Dim said As List(Of String) = Answer(Sub() Main.MenuItem4.PerformClick(), "-1")
        Assert.Contains(common.GetDeviceId(), said.First())
        Assert.Equal("The code is not correct", said.Last())
        Assert.Equal("", Setting("NP"))
    End Sub

    <Fact>
    Sub AboutShowsTheVersionAndDeviceId()
        Dim said As String = Assert.Single(Answer(Sub() Main.MenuItem3.PerformClick()))
        Assert.StartsWith("Mortgage Calculator " & GetType(Form1).Assembly.GetName().Version.ToString(), said)
        Assert.Contains("Device ID: " & common.GetDeviceId(), said)
    End Sub

    <Fact>
    Sub GoToTopFocusesTheLoanAmount()
        Main.txtTax.Focus()
        Main.MenuItem5.PerformClick()
        Assert.True(Main.txtAmount.Focused)
    End Sub

    <Theory>
    <InlineData(0, 0.06)>
    <InlineData(1, 0.05926346)>
    <InlineData(2, 0.05970248)>
    <InlineData(3, 0.05841061)>
    <InlineData(4, 0.06014529)>
    <InlineData(5, 0.06)>
    Sub ConvertToMonthlyCompoundKeepsTheYearlyEffect(ByVal type As Integer, ByVal monthly As Double)
        ' Compared to 8 decimals; types 0 and 5 leave 6% as it is, and type 1's 0.05926346 equals
        ' 12 × (1.03^(1/6) − 1).
        Assert.Equal(monthly, Main.convertToMonthlyCompound(0.06, type), 8)
    End Sub

    <Fact>
    Sub InterestOnlyPaysTheInterestAndClearsTheInterestFields()
        ' Interest only: 100000 × 6% / 12 = 500.00 per payment, and there is no total or per-pay
        ' interest to show.
        Main.cboCompound.SelectedIndex = 5
        Assert.Equal("500.00", Main.txtResult.Text)
        Assert.Equal("", Main.txtAllInterest.Text)
        Assert.Equal("", Main.txtInterestPerPay.Text)
    End Sub

    <Fact>
    Sub NonNumericInputLeavesTheResultsAsTheyWere()
        ' The failed parse leaves the previous results and the 11-row table untouched.
        Main.txtAmount.Text = "abc"
        Assert.Equal("644.30", Main.txtResult.Text)
        Assert.Equal("93290.42", Main.txtAllInterest.Text)
        Assert.Equal(11, Main.lvAll.Items.Count)
    End Sub

    <Fact>
    Sub CompoundTypeIsSavedAndRestoredAtTheNextStart()
        Main.cboCompound.SelectedIndex = 3
        ' The index is stored as soon as it changes, and the next start reads it back while also
        ' using one trial run.
        Assert.Equal("3", Setting("NTT"))
        Dim said As List(Of String) = Nothing
        Dim count As Integer = CInt(Setting("NC"))
        Dim program As Form1 = Start(said)
        Assert.Equal(3, program.cboCompound.SelectedIndex)
        Assert.Equal(CStr(count - 1), Setting("NC"))
        program.Close()
    End Sub

    <Fact>
    Sub TrialCountsDownAtEachStartThenStopsTheCalculations()
        Dim said As List(Of String) = Nothing
        ' Starts until the count reaches 0, each start showing the trial message and lowering the
        ' count by exactly one.
        For count As Integer = CInt(Setting("NC")) To 1 Step -1
            Start(said).Close()
            Assert.StartsWith("This is an unregistered copy.", said.Single())
            Assert.Equal(CStr(count - 1), Setting("NC"))
        Next
        ' With no runs left the start says the copy has expired, input changes calculate nothing,
        ' and the count stays at 0.
        Dim expired As Form1 = Start(said)
        Assert.Contains("YOU ARE NO LONGER ABLE TO USE IT", said.Single())
        Assert.Contains(common.GetDeviceId(), said.Single())
        expired.txtAmount.Text = "200000"
        Assert.Equal("", expired.txtResult.Text)
        Assert.Equal(0, expired.lvAll.Items.Count)
        Assert.Equal("0", Setting("NC"))
        expired.Close()
    End Sub

    <Fact>
    Sub CloseEndsTheProgram()
        Dim program As New Form1()
        ' Application.Run gives the form its own message loop; clicking the close item once it is
        ' shown must end that loop and dispose the form.
        AddHandler program.Shown, Sub() program.MenuItem2.PerformClick()
        Answer(Sub() Application.Run(program))
        Assert.True(program.IsDisposed)
    End Sub
End Class
