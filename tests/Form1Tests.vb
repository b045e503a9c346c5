Imports System.IO
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test shows the program's own Form1 (the default instance the program starts) with its
''' settings in a temporary folder, presses its controls as a user would and pumps events until the
''' labels change or a deadline passes. COM1 and COM2 reach the stand-in controllers, COM3 nothing.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private Const StatusFrame As String = "$PCRCC,S*3E" & vbCrLf
    ' A well-formed status sentence: RPM +099 and fault word A53C.
    Private Const Sentence As String = "$PCRST,R,+099,V,024,A,024,F,A53C*5A" & vbCrLf
    ''' <summary>
    ''' Path.GetRandomFileName gives each test object its own folder under the temporary path. xUnit
    ''' builds a new object for every test, so no test sees another's Config.INI, and Dispose
    ''' deletes the folder afterwards.
    ''' </summary>
    Private ReadOnly strFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' frm is the My.Forms default instance, the same object the program shows at start. Dispose
    ''' disposes it, so the next test reaching it through My.MyProject.Forms gets a new form.
    ''' </summary>
    Private ReadOnly frm As GaltaNor.Form1 = GaltaNor.My.MyProject.Forms.Form1
    ' Captions of the message boxes the program raised; each is closed so no test hangs on it.
    Private ReadOnly Boxes As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, and only while messages are pumped. Here that
    ''' happens in Start's DoEvents, in WaitFor and in Choose.
    ''' </summary>
    Private WithEvents tmrBoxes As New System.Windows.Forms.Timer With {.Interval = 100}

    Public Sub New()
        ' This is set before Start shows the form, so the settings the form loads and saves live
        ' in strFolder, where Ini reads them back.
        frm.g_AppFolder = strFolder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer stops before the form closes, so no tick runs against a closing form.
        tmrBoxes.Stop()
        frm.Close()
        frm.Dispose()
        ' SerialCables keeps its devices in a Shared dictionary that outlives each test. Tests
        ' that attach a device to COM3 are undone here, putting COM3 back to having nothing
        ' attached.
        GaltaNor.SerialCables.Attach("COM3", Nothing)
        ' The folder is checked first because Start without settings does not create it, and the
        ' form may never write into it.
        If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
    End Sub

    ''' <summary>
    ''' With settings text, Config.INI is written before the form shows; without it, the form starts
    ''' with no settings file. DoEvents lets the form's load and first paint run before the test
    ''' goes on.
    ''' </summary>
    Private Sub Start(Optional ByVal strIni As String = Nothing)
        If strIni IsNot Nothing Then
            Directory.CreateDirectory(strFolder)
            File.WriteAllText(Path.Combine(strFolder, "Config.INI"), strIni)
        End If
        frm.Show()
        tmrBoxes.Start()
        Application.DoEvents()
    End Sub

    Private Sub tmrBoxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrBoxes.Tick
        ' OpenForms is copied to a list first, because closing a form while looping over the live
        ' collection would change it mid-loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Message boxes are recognised only by this type name. Every match has its caption
            ' recorded in Boxes, and tests assert Boxes is empty to show no error box appeared.
            If f.GetType().Name = "MessageBoxForm" Then
                Boxes.Add(f.Text)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The condition is polled while messages are pumped, so the form's timers and any work handed
    ''' back to the UI thread from DataReceived can run. WaitFor returns False once dblSeconds (6 by
    ''' default) have passed.
    ''' </summary>
    Private Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal dblSeconds As Double = 6) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.Elapsed.TotalSeconds > dblSeconds Then Return False
            Application.DoEvents()
            ' The short sleep keeps the loop from spinning a core between checks.
            Thread.Sleep(5)
        Loop
        Return True
    End Function

    ' Opens a menu and clicks one of its items, as the mouse does.
    Private Sub Choose(ByVal mnu As ToolStripMenuItem, ByVal strText As String)
        ' The drop-down is opened before the item is selected and clicked, as a mouse click would
        ' do. First throws if no item carries that text.
        mnu.ShowDropDown()
        Dim item As ToolStripItem = mnu.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = strText)
        item.Select()
        item.PerformClick()
        Application.DoEvents()
    End Sub

    Private Sub SetSpeed(ByVal strSpeed As String)
        frm.txtSpeed1.Text = strSpeed
        frm.btnSpeed1.PerformClick()
    End Sub

    ''' <summary>
    ''' Tests expect three quoted lines: port 1, port 2, then mode, with "0" for single and "1" for
    ''' duel.
    ''' </summary>
    Private Function Ini() As String()
        Return File.ReadAllLines(Path.Combine(strFolder, "Config.INI"))
    End Function

    ' A device that answers a status request with the given sentence after the echo.
    Private Shared Function Answering(ByVal strEcho As String, ByVal strSentence As String) As Func(Of Byte(), Byte())
        ' The device replies only when the sent text is exactly StatusFrame. Speed, run, halt and
        ' resolver frames get Nothing, so Write queues no DataReceived for them.
        Return Function(sent) If(Text.Encoding.ASCII.GetString(sent) = StatusFrame, Text.Encoding.ASCII.GetBytes(strEcho & strSentence), Nothing)
    End Function

    <Fact>
    Public Sub Start_RestoresSavedPortsAndModeAndListsPorts()
        ' The settings name COM2 and COM3 as the ports and "1" as the mode, which the form shows
        ' as duel.
        Start("""COM2""" & vbCrLf & """COM3""" & vbCrLf & """1""" & vbCrLf)

        Assert.Equal("COM2", frm.SrlPort1.PortName)
        Assert.Equal("PORT1 : COM2", frm.tssPort1.Text)
        Assert.Equal("COM3", frm.SrlPort2.PortName)
        Assert.Equal("PORT2 : COM3", frm.tssPort2.Text)
        Assert.True(frm.mnuModeDuel.Checked)
        Assert.False(frm.mnuModeSingle.Checked)
        Assert.False(frm.pnlRun2.Enabled)
        For Each mnu As ToolStripMenuItem In {frm.mnuCOM1, frm.mnuCOM2}
            ' Both port menus list the names from SerialCables.Names, sorted.
            Assert.Equal({"COM1", "COM2", "COM3"}, mnu.DropDownItems.Cast(Of ToolStripMenuItem)().Select(Function(i) i.Text))
        Next
        Assert.Equal("COM2", frm.mnuCOM1.DropDownItems.Cast(Of ToolStripMenuItem)().Single(Function(i) i.Checked).Text)
        Assert.Equal("COM3", frm.mnuCOM2.DropDownItems.Cast(Of ToolStripMenuItem)().Single(Function(i) i.Checked).Text)
    End Sub

    <Fact>
    Public Sub ChoosePort_FollowsInStatusStripAndConfig()
        Start()
        Choose(frm.mnuCOM1, "COM2")
        Choose(frm.mnuCOM2, "COM3")

        Assert.Equal("PORT1 : COM2", frm.tssPort1.Text)
        Assert.Equal("PORT2 : COM3", frm.tssPort2.Text)
        Assert.Equal("COM3", frm.SrlPort2.PortName)
        ' After the two choices the file holds both ports and the untouched mode "0".
        Assert.Equal({"""COM2""", """COM3""", """0"""}, Ini())
    End Sub

    <Fact>
    Public Sub ChooseMode_DuelDisablesChannel2RunPanelAndIsSaved()
        Start()
        Choose(frm.mnuMode, "Duel")
        Assert.True(frm.mnuModeDuel.Checked)
        Assert.False(frm.mnuModeSingle.Checked)
        Assert.False(frm.pnlRun2.Enabled)
        Assert.Equal("""1""", Ini()(2))

        Choose(frm.mnuMode, "Single")
        Assert.True(frm.mnuModeSingle.Checked)
        Assert.True(frm.pnlRun2.Enabled)
        Assert.Equal("""0""", Ini()(2))
    End Sub

    <Fact>
    Public Sub Status_ShowsControllerValuesEveryTickUntilStop()
        Start()
        ' The shared controllers keep their state from earlier tests, so halting first makes the
        ' fault word 0001. Shown as sixteen binary digits, that is all zeros with a final 1; amps
        ' is 0\4, shown as "000".
        frm.btnHLT1.PerformClick()
        frm.btnStatus1.PerformClick()
        Assert.Equal("STOP", frm.btnStatus1.Text)
        Assert.True(WaitFor(Function() frm.lblVoltage1.Text = "024"))
        Assert.Equal("+000", frm.lblRPM1.Text)
        Assert.Equal("000", frm.lblAmps1.Text)
        Assert.Equal("0000000000000001", frm.lblFaults1.Text)

        ' The label is blanked, then waited on again, to prove the timer keeps polling rather than
        ' reading once.
        frm.lblVoltage1.Text = ""
        Assert.True(WaitFor(Function() frm.lblVoltage1.Text = "024"))

        frm.btnStatus1.PerformClick()
        Assert.Equal("STATUS", frm.btnStatus1.Text)
        Assert.False(frm.Timer1.Enabled)
        Assert.False(frm.SrlPort1.IsOpen)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub Speed_FiltersKeysNormalisesOnLeavingAndIsQueuedWhilePolling()
        Start()
        ' Digits, both signs and backspace (ChrW 8) pass through; letters, the dot and space are
        ' marked handled and so are dropped.
        For Each c As Char In "0123456789+-" & ChrW(8)
            Dim e As New KeyPressEventArgs(c)
            frm.DigitTextKeyPress(frm.txtSpeed1, e)
            Assert.False(e.Handled)
        Next
        For Each c As Char In "a. "
            Dim e As New KeyPressEventArgs(c)
            frm.DigitTextKeyPress(frm.txtSpeed1, e)
            Assert.True(e.Handled)
        Next

        ' Moving focus off the box normalises it on leave. "12" becomes "+012" and "-5" becomes
        ' "-005", while "-200" and the empty text both become "+000".
        For Each pair As String() In {({"12", "+012"}), ({"-5", "-005"}), ({"-200", "+000"}), ({"", "+000"})}
            frm.txtSpeed1.Text = pair(0)
            frm.txtSpeed1.Focus()
            frm.btnSpeed1.Focus()
            Assert.Equal(pair(1), frm.txtSpeed1.Text)
        Next

        frm.btnRUN1.PerformClick()
        frm.btnStatus1.PerformClick()
        frm.txtSpeed1.Text = "-030"
        frm.btnSpeed1.PerformClick()
        ' While polling, the speed frame is not sent at once; blnSendSpeed1 marks it as queued for
        ' a later tick.
        Assert.True(frm.blnSendSpeed1)
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "-030"))
        ' The controller reports amps as the absolute RPM divided by 4 in whole numbers: 30\4 = 7,
        ' shown as "007".
        Assert.Equal("007", frm.lblAmps1.Text)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub Speed080_GoesOutWithHexChecksumAndTheControllerRunsAtIt()
        Start()
        frm.txtSpeed1.Text = "+080"
        frm.txtSpeed2.Text = "+080"
        ' Both channels build the same frame for the same speed text, ending in the two-digit
        ' upper-case hex checksum and CR LF.
        Assert.Equal("$PCRSP,+080*7D" & vbCrLf, frm.speed1())
        Assert.Equal("$PCRSP,+080*7D" & vbCrLf, frm.speed2())

        frm.btnSpeed1.PerformClick()
        frm.btnRUN1.PerformClick()
        frm.btnStatus1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+080"))
        ' Panel1 still being enabled shows that no retry failure locked channel 1.
        Assert.True(frm.Panel1.Enabled)
    End Sub

    <Fact>
    Public Sub Run_WhilePollingTurnsTheMotorAtTheSetSpeed()
        Start()
        ' Halting first clears any running state carried over on the shared COM1 controller from
        ' earlier tests.
        frm.btnHLT1.PerformClick()
        SetSpeed("+050")
        frm.btnStatus1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblFaults1.Text = "0000000000000001"))
        Assert.Equal("+000", frm.lblRPM1.Text)

        frm.btnRUN1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+050"))
        ' With the motor running at +050, amps is 50\4 = 12 and the Halted bit is clear, so the
        ' fault word is all zeros.
        Assert.Equal("012", frm.lblAmps1.Text)
        Assert.Equal("0000000000000000", frm.lblFaults1.Text)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub Halt_WhilePollingStopsTheMotor()
        Start()
        SetSpeed("+070")
        frm.btnRUN1.PerformClick()
        frm.btnStatus1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+070"))

        frm.btnHLT1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+000"))
        Assert.Equal("0000000000000001", frm.lblFaults1.Text)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub Resolver_ShowsAdvancingPositionInRedUntilStop()
        Start()
        SetSpeed("+100")
        frm.btnRUN1.PerformClick()
        ' Starting a resolver read disables the run panel until the read is stopped.
        frm.btnOther1.PerformClick()
        Assert.Equal("STOP", frm.btnOther1.Text)
        Assert.False(frm.pnlRun1.Enabled)
        ' strFirst is declared before WaitFor so the lambda captures the variable and sees the
        ' value assigned after the first red reading.
        Dim strFirst As String = ""
        Assert.True(WaitFor(Function() frm.lblOther1.ForeColor = Color.Red))
        strFirst = frm.lblOther1.Text
        Assert.Matches("^[0-9A-F]{4}$", strFirst)
        ' At +100 RPM the controller's Turn adds 100 × t / 60 × 65536 units, about 10923 in 0.1 s,
        ' so successive readings differ.
        Assert.True(WaitFor(Function() frm.lblOther1.Text <> strFirst))

        frm.btnOther1.PerformClick()
        Assert.Equal("Read", frm.btnOther1.Text)
        Assert.Equal(Color.Black, frm.lblOther1.ForeColor)
        Assert.True(frm.pnlRun1.Enabled)
        Assert.False(frm.SrlPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub NoAnswer_AfterElevenRetriesShowsTheLogAndLocksChannel1UntilClosed()
        Start()
        ' COM3 has no device, so every frame goes unanswered. The longer 10-second deadline gives
        ' the eleven retries time to run out.
        Choose(frm.mnuCOM1, "COM3")
        frm.btnStatus1.PerformClick()
        Assert.True(WaitFor(Function() Not frm.Panel1.Enabled, 10))

        Assert.Contains("Retry 11 - ", frm.txtError1.Text)
        Assert.Contains("Received 0 Bytes", frm.txtError1.Text)
        ' Child index 0 means the error panel was brought to the front of the form's controls.
        Assert.Equal(0, frm.Controls.GetChildIndex(frm.pnlError1))
        Assert.Equal("STATUS", frm.btnStatus1.Text)
        Assert.False(frm.Timer1.Enabled)
        Assert.False(frm.SrlPort1.IsOpen)

        frm.btnError1.PerformClick()
        Assert.True(frm.Panel1.Enabled)
        Assert.Equal("", frm.txtError1.Text)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub Duel_Channel1ButtonsDriveBothAndOnePortIsPolledInTurn()
        Start()
        Choose(frm.mnuCOM1, "COM1")
        Choose(frm.mnuCOM2, "COM2")
        ' Channel 2's own speed of +012 never shows up, because in duel mode channel 1's speed and
        ' buttons drive both controllers.
        frm.txtSpeed2.Text = "+012"
        Choose(frm.mnuMode, "Duel")
        frm.btnHLT1.PerformClick()
        SetSpeed("+040")
        frm.btnRUN1.PerformClick()
        frm.btnStatus1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+040" And frm.lblRPM2.Text = "+040"))
        SetSpeed("+055")
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+055" And frm.lblRPM2.Text = "+055"))
        frm.btnStatus1.PerformClick()

        ' With both channels on COM1, the status press starts Timer3, which polls the one port in
        ' turn, instead of Timer1.
        Choose(frm.mnuCOM2, "COM1")
        ' Blanking the label makes the next wait prove that a fresh channel 2 reading arrived.
        frm.lblRPM2.Text = ""
        frm.btnStatus1.PerformClick()
        Assert.True(frm.Timer3.Enabled)
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+055" And frm.lblRPM2.Text = "+055"))
        ' Each turn reads the resolver too, whose reply is 7 bytes.
        Assert.True(WaitFor(Function() frm.lblOther1.ForeColor = Color.Red And frm.lblOther2.ForeColor = Color.Red))
        Assert.Matches("^[0-9A-F]{4}$", frm.lblOther2.Text)
        SetSpeed("+070")
        ' Channel 2's queued frame goes out after channel 1's; the labels then show the end state.
        Assert.True(WaitFor(Function() Not frm.blnSendSpeed2))
        frm.lblRPM1.Text = ""
        frm.lblRPM2.Text = ""
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+070" And frm.lblRPM2.Text = "+070"))
        frm.btnHLT1.PerformClick()
        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+000" And frm.lblRPM2.Text = "+000"))
        ' The result is ignored; this only gives a late message box up to 1.5 s to appear before
        ' asserting there was none.
        WaitFor(Function() Boxes.Count > 0, 1.5)
        Assert.Empty(Boxes)
        Assert.True(frm.blnRun1)

        frm.btnStatus1.PerformClick()
        frm.btnOther1.PerformClick()
        frm.btnOther1.PerformClick()
        Assert.True(frm.pnlRun1.Enabled)
        ' Stopping the status poll and a resolver read re-enables channel 1's run panel, while
        ' duel mode keeps channel 2's disabled.
        Assert.False(frm.pnlRun2.Enabled)
    End Sub

    <Fact>
    Public Sub About_DisablesTheMainWindowUntilOK()
        Start()
        frm.mnuAbout.PerformClick()
        Dim about As GaltaNor.frmAbout = GaltaNor.My.MyProject.Forms.frmAbout
        Assert.True(about.Visible)
        Assert.False(frm.Enabled)

        about.btnOK.PerformClick()
        Application.DoEvents()
        ' OK closes the modeless About form, which disposes it, and its FormClosed handler
        ' re-enables Form1.
        Assert.True(about.IsDisposed)
        Assert.True(frm.Enabled)
    End Sub

    <Theory>
    <InlineData(1, " Echo Error")>
    <InlineData(46, " CRC Error ")>
    Public Sub BadEchoOrChecksum_CountsAsRetryNotReading(ByVal intAt As Integer, ByVal strError As String)
        ' With intAt 1, the 'P' of the echoed status frame is replaced, giving an echo error. With
        ' intAt 46, the replaced character falls 33 characters into Sentence, on the first
        ' checksum digit, giving a checksum error.
        Dim reply As Char() = (StatusFrame & Sentence).ToCharArray()
        reply(intAt) = "#"c
        ' The empty echo argument makes the corrupted text the whole reply.
        GaltaNor.SerialCables.Attach("COM3", Answering("", New String(reply)))
        Start()
        Choose(frm.mnuCOM1, "COM3")
        frm.btnStatus1.PerformClick()

        Assert.True(WaitFor(Function() frm.txtError1.Text.Contains("Retry 2 - " & strError)))
        ' Rejected replies are counted as retries and never shown, so the RPM label keeps "+000".
        Assert.Equal("+000", frm.lblRPM1.Text)
        frm.btnStatus1.PerformClick()
    End Sub

    <Fact>
    Public Sub FaultWord_HexDigitsBecomeSixteenBinaryDigits()
        GaltaNor.SerialCables.Attach("COM3", Answering(StatusFrame, Sentence))
        Start()
        Choose(frm.mnuCOM1, "COM3")
        frm.btnStatus1.PerformClick()

        Assert.True(WaitFor(Function() frm.lblRPM1.Text = "+099"))
        ' Each hex digit of A53C becomes four bits: A is 1010, 5 is 0101, 3 is 0011 and C is 1100.
        Assert.Equal("1010010100111100", frm.lblFaults1.Text)
        frm.btnStatus1.PerformClick()
    End Sub
End Class
