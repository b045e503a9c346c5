Imports System.IO
Imports System.Text
Public Class Form1

    Public blnRun1 As Boolean = False
    Public blnRun2 As Boolean = False
    Public strStat As String
    Public strHalt As String
    Public strTest As String
    Public strRun As String
	Public strOther As String
	''' <summary>
	''' True only in dual mode when both channels use the same port name. It hands polling to
	''' Timer3.
	''' </summary>
	Public blnDuel As Boolean = False
    ''' <summary>
    ''' Expected reply length for the exchange in progress, read by DataReceived to decide when the
    ''' reply is complete.
    ''' </summary>
    Public bytNumBytes1 As Byte
    Public bytNumBytes2 As Byte
    ''' <summary>
    ''' Reply text assembled by DataReceived and cleared before each send.
    ''' </summary>
    Public gRxd1 As String
    Public gRxd2 As String
    ''' <summary>
    ''' Reply deadline in seconds since midnight, extended by DataReceived while bytes arrive.
    ''' </summary>
    Public gdblDelay1 As Double
    Public gdblDelay2 As Double
    Public blnReceived1 As Boolean
    Public blnReceived2 As Boolean
    Public blnReadOther1 As Boolean
    Public blnReadOther2 As Boolean
    Public blnSendHault1 As Boolean
    Public blnSendHault2 As Boolean
    Public blnSendSpeed1 As Boolean
    Public blnSendSpeed2 As Boolean
    Public blnSendRun1 As Boolean
    Public blnSendRun2 As Boolean
    Public RetryPushbuttons As Char
    Public blnPushbuttonException As Boolean
    Public bytRetries1 As Byte
    Public bytRetries2 As Byte
    ''' <summary>
    ''' Shared application data, so the saved ports and mode are the same for every user of the
    ''' machine.
    ''' </summary>
    Public g_AppFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Prirerel Design\GaltaNor"

    'Code for Loading
    Public Sub Init()
        ' Initalize Messages
        Dim bytFrame(12) As Byte
        Dim bytOther(4) As Byte

        'Set Comm Params
        ' set bits per second to 4800
        SrlPort1.BaudRate = 4800
        ' Set receive buffer to 1 bytes
        ' ReceivedBytesThreshold 1 raises DataReceived for each incoming byte, letting the wait
        ' loop react as soon as the reply is complete.
        SrlPort1.ReceivedBytesThreshold = 1

        ' set bits per second to 4800
        SrlPort2.BaudRate = 4800
        ' Set receive buffer to 1 bytes
        SrlPort2.ReceivedBytesThreshold = 1

        ' Encode as Windows-1252 characters
        SrlPort1.Encoding = System.Text.Encoding.GetEncoding("Windows-1252")
        ' Windows-1252 maps each byte to one character, so string lengths and indices equal byte
        ' counts in both directions.
        SrlPort2.Encoding = System.Text.Encoding.GetEncoding("Windows-1252")

       
        ' The two characters after '*' are the hex XOR of every character between '$' and '*'.
        ' Here that is 0x6D for "PCRCC," XOR 0x53 for 'S' = 0x3E. Changing byte 7 therefore also
        ' changes bytes 9 and 10.
        bytFrame(0) = 36       '$
        bytFrame(1) = 80       'P
        bytFrame(2) = 67       'C
        bytFrame(3) = 82       'R
        bytFrame(4) = 67       'C
        bytFrame(5) = 67       'C
        bytFrame(6) = 44       ',
        bytFrame(7) = 83       'S
        bytFrame(8) = 42       '*
        bytFrame(9) = 51       '3
        bytFrame(10) = 69      'E
        bytFrame(11) = 13      'cr
        bytFrame(12) = 10      'lf

        strStat = System.Text.Encoding.GetEncoding("Windows-1252").GetChars(bytFrame) 'Convert ASCII bytes to string

        ' Only the letter and its two checksum digits change between commands; 0x6D XOR 0x48 =
        ' 0x25.
        bytFrame(7) = 72       'H 
        bytFrame(9) = 50       '2
        bytFrame(10) = 53      '5

        strHalt = System.Text.Encoding.GetEncoding("Windows-1252").GetChars(bytFrame) 'Convert ASCII bytes to string

        bytFrame(7) = 84       'T
        bytFrame(9) = 51       '3
        bytFrame(10) = 57      '9

        strTest = System.Text.Encoding.GetEncoding("Windows-1252").GetChars(bytFrame) 'Convert ASCII bytes to string

        bytFrame(7) = 82       'R
        bytFrame(9) = 51       '3
        bytFrame(10) = 70      'F
        strRun = System.Text.Encoding.GetEncoding("Windows-1252").GetChars(bytFrame) 'Convert ASCII bytes to string

        ' The resolver request is not '$' framed and ends with CR only.
        bytOther(0) = 57       '9
        bytOther(1) = 57       '9
        bytOther(2) = 82       'R
        bytOther(3) = 65       'A
        bytOther(4) = 13       'cr

        strOther = System.Text.Encoding.GetEncoding("Windows-1252").GetChars(bytOther) 'Convert ASCII bytes to string

        If mnuModeDuel.Checked Then
            pnlRun2.Enabled = False
        End If

    End Sub

    '------------------------------------------------
    'allows only numbers, plus and negative sign in TextBoxes
    '------------------------------------------------
    Public Sub DigitTextKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSpeed1.KeyPress, txtSpeed2.KeyPress
        ' Keys.D0 to Keys.D9 equal the character codes of '0' to '9', and Keys.Back is backspace
        ' (8). 45 is '-' and 43 is '+'. Signs are accepted anywhere; LostFocus normalises the
        ' text.
        Dim KeyAscii As Integer = 0
        Dim bOK As Boolean = False

        KeyAscii = Asc(e.KeyChar)

        If KeyAscii >= Keys.D0 And KeyAscii <= Keys.D9 Then
            bOK = True
        ElseIf KeyAscii = Keys.Back Then
            bOK = True
        End If
        If KeyAscii = 45 Then
            bOK = True
        End If

        If KeyAscii = 43 Then
            bOK = True
        End If

        If Not bOK Then
            e.Handled = True
        End If

    End Sub

    'Write INI files
    '------------------------------------------------
    Public Sub INIWrite()

        ' Three lines in order: port 1, port 2, then "1" for dual or "0" for single. INIRead reads
        ' them back in the same order.
        Dim strINIfile As String
        strINIfile = g_AppFolder & "\Config.INI"

        Try
            ' Check if config file exists
            If Not File.Exists(strINIfile) Then
                Dim tmpStream As FileStream = _
                    File.Create(strINIfile)
                tmpStream.Close()
            End If
            'create a new file
            FileOpen(1, strINIfile, OpenMode.Output)

            WriteLine(1, SrlPort1.PortName)
            WriteLine(1, SrlPort2.PortName)

            If mnuModeDuel.Checked Then
                WriteLine(1, "1")
            Else
                WriteLine(1, "0")
            End If

        Catch ex As Exception
            Call MainError()
        Finally
            'and closes the file
            FileClose(1)

        End Try
    End Sub

    'Read INI files
    '----------------------------------------------
    Public Sub INIRead()
        ' With no file the designer defaults stay. A bad mode line throws after the ports were
        ' applied and leaves the mode unchanged.
        Dim strINIFile As String
        Dim strTmp As String = ""

        strINIFile = g_AppFolder & "\Config.INI"

        Try
            ' Check if config file exists
            If File.Exists(strINIFile) Then
                ' Open and read config file
                FileOpen(1, strINIFile, OpenMode.Input)
                ' Read COM port used for project
                Input(1, strTmp)
                SrlPort1.PortName = strTmp
                tssPort1.Text = "PORT1 : " & strTmp

                Input(1, strTmp)
                SrlPort2.PortName = strTmp
                tssPort2.Text = "PORT2 : " & strTmp

                Input(1, strTmp)
                ' Any value other than 1 selects single mode.
                If CInt(strTmp) = 1 Then
                    mnuModeDuel.Checked = True
                    mnuModeSingle.Checked = False
                Else
                    mnuModeSingle.Checked = True
                    mnuModeDuel.Checked = False
                End If

            End If
        Catch ex As Exception

        Finally
            FileClose(1)

        End Try
    End Sub
    '-------------------------------
    'main error notice
    '-------------------------------

    Public Sub MainError()
        ' Err holds the exception caught by the calling Catch block.
        Dim strMessage As String

        strMessage = "Error completeing opperation" & Environment.NewLine & Environment.NewLine
        strMessage += "Error details:" & Environment.NewLine
        strMessage += "Error #" & Str(Err.Number) & vbCr
        strMessage += Err.Description

        If (Err.Number = 8006) Or (Err.Number = 8010) Then
            strMessage = vbCr & strMessage & ". Change comport and retry."
        End If

        MessageBox.Show(strMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    '--------------------------------------
    ' The main Communication Method for MotorJoy.Every serial communication gose through this code. The preamble verifies the
    'the serial port is open and sets the timers and verifies the return string is after the string sent out. After verifing the return
    'data, if required, the data is send here to collect the data.
    'Varibles:
    'strTxd=command sent to the MotorJoy
    'bytNumBytes1=The total number of bytes expected to recive from the controler
    'blnSuccessful=send back if the return was succussful
    'blnException= True to dissable joy stick contorls at an error
    'blnCollectData true to overide collecting data for a post.
    ' The idea on this project was to first comunicate to an unkown RS232 port. If the right data is returned, the main
    'mothods in the program will if succussful it will enable the program untill canceled by the user, there is an
    'error flag to dissable the program if needed.
    '---------------------------------------
    Public Sub Communicate1(ByVal strTxd As String, ByVal bytNumBytes As Byte, _
ByRef blnSuccessful As Boolean, ByRef blnException As Boolean, ByVal blnCollectData As Boolean)

        'declears the vaiabels usted in this sub.
        Static bytRetries1 As Byte  'retry count kept between calls
        ' The Static count above persists across calls and is the one this method reads and
        ' resets; the class field of the same name is not touched here. Each call sends one
        ' command, waits for the reply, checks its length, echo and checksum, and updates the
        ' channel 1 display. Retries are counted over consecutive calls, not looped inside.
        Dim int As Integer = 0  'int used as varible to count data bytes
        Dim strTxt As String = ""   'string builder for error meessages
        Dim bytSum As Byte = 0   'byte for checksum calulations
        Dim bytCRC1, bytCRC2 As Byte    'bytes for checksum calulation data
        Dim strReturn As String = ""    'string builder for error meessages

        blnSuccessful = True    'sets the return varible
        blnException = False    'sets the error varible

        Try
            bytNumBytes1 = bytNumBytes    ' sets the byte count varible used by the prog.sub
            'first instance of communication to be succussful

            If SrlPort1.IsOpen = False Then
                SrlPort1.Open()
            End If
            'clears the buffer so it dose not cantain info from previus communicatoins
            With SrlPort1
                ' Stale bytes from an earlier exchange would shift the echo and the field offsets.
                Call .DiscardOutBuffer()
                Call .DiscardInBuffer()
            End With

            gRxd1 = ""  'clears the received data bufer
            blnReceived1 = False    'set recived flag to false
            SrlPort1.Write(strTxd)  'send the command string for the function called
            ' The wait window should start only after the command has left the output buffer.
            ' Otherwise a slow write would eat into the reply time.
            Do While SrlPort1.BytesToWrite  'wait unill bytes are send
            Loop

            ' DateAndTime.Timer is seconds since midnight, so 0.15 gives a 150 ms window.
            ' DataReceived pushes the deadline to 200 ms after each chunk, so a reply that keeps
            ' arriving is not cut off. At 4800 baud with 10 bits per character, a 50-byte reply
            ' takes about 104 ms.
            gdblDelay1 = DateAndTime.Timer + 0.15
            ' DoEvents lets DataReceived updates and UI events run during the wait. This is why
            ' the timers disable themselves before calling in.
            While DateAndTime.Timer <= gdblDelay1 And Not blnReceived1  'wait unill received flag set to true
                ' (could keep track of how many times we pass through this loop
                ' or compare the current time to when we started looping
                ' and time out if no data is receieved.)
                Application.DoEvents() 'by using doevents it dose not lockup the system
            End While

            ' Wait for the data to fill up RxBuf or time out

            If gRxd1.Length = bytNumBytes1 Then   'verify the nubmer of bytes recived = the number of bytes expected
                'if the correct number of data bytes have been entered and only dose the following code.
                If bytNumBytes1 >= 13 Then  'verify check the bytes
                    'this code only for the health trac data 
                    For int = 0 To strTxd.Length() - 1  'the the full length of the string sent out tp the motorjoy
                        ' to verify the echo response.
                        If (Not (gRxd1.Substring(int, 1) = strTxd.Substring(int, 1))) Then  'if ther is an echo error at the
                            'first character that dose not match
                            strReturn = " Echo Error" 'start the error message
                            ' Exit Sub inside the Try still runs the Finally block, so the echo
                            ' error is logged and counted there.
                            bytRetries1 += 1 'add the retrie to the event log
                            Exit Sub 'exit sub if any char does not line up.
                        End If
                    Next

                    ' For plain commands the reply is only the echo, so a matching echo is the
                    ' whole success test and clears the retry count.
                    If Not blnCollectData Then  'if there is no need to repive data
                        bytRetries1 = 0 'clear retrys and exeply
                        Exit Sub
                    End If


                    ' The checksum covers characters 14 through Length-6, which is 14 to 44 for a
                    ' 50-byte reply. The first 13 characters are the echoed command and are left
                    ' out.
                    If bytNumBytes1 > 13 Then
                        'if there is a need to collect data
                        'if the incoming string to verify CRC is longer than just the echo command

                        For int = 14 To gRxd1.Length() - 6 'remove the echo response from the Crc calculation length
                            bytCRC1 = Asc(gRxd1.Substring(int, 1))  ' gets the ascci value to process
                            bytSum = bytSum Xor bytCRC1 'sum
                        Next

                        ' The sum is split into two nibbles. For example, 0x3E gives 3 and 14.
                        bytCRC1 = bytSum >> 4  'high nibble of the Byte
                        bytCRC2 = bytSum And &HF 'To get MSB and LSB of the Byte

                        If bytCRC1 > 9 Then 'working out crc conversion nuber
                            ' 10 to 15 plus 55 gives 'A' to 'F', and 0 to 9 plus 48 gives '0' to
                            ' '9'. So 0x3E must appear as "3E" at positions Length-4 and Length-3,
                            ' which are 46 and 47 in a 50-byte reply.
                            bytCRC1 = bytCRC1 + 55
                        Else
                            bytCRC1 = bytCRC1 + 48
                        End If

                        If bytCRC2 > 9 Then 'working out crc conversion nuber
                            bytCRC2 = bytCRC2 + 55
                        Else
                            bytCRC2 = bytCRC2 + 48
                        End If

                        'tests the checksum agenst the date in the string
                        If Not (Chr(bytCRC1) = gRxd1.Substring(bytNumBytes1 - 4, 1)) _
                            Or Not (Chr(bytCRC2) = gRxd1.Substring(bytNumBytes1 - 3, 1)) Then '  verify Check sum
                            strReturn = " CRC Error " 'start the error message
                            bytRetries1 += 1 'add the retrie to the event log
                        Else
                            'the data is complete and the CRC is good
                            'if the incoming string  is just the echo command
                            bytRetries1 = 0 'clear retrys and enable
                            txtError1.Text = "" 'clear the txt box error log

                            ' These are fixed offsets into the 50-byte status reply. RPM is 4
                            ' characters at 22, volts are 3 at 29, and amps are 3 at 35. They only
                            ' hold while the expected length passed in by the timers stays 50.
                            lblRPM1.Text = gRxd1.Substring(22, 4)
                            lblVoltage1.Text = gRxd1.Substring(29, 3)
                            lblAmps1.Text = gRxd1.Substring(35, 3)
                            'over ride the defult set by the txtcolums when this command is sent out
                            bytCRC1 = Asc(gRxd1.Substring(41, 1))
                            bytCRC2 = Asc(gRxd1.Substring(42, 1)) 'get the second first byte

                            ' Each fault character is a hex digit: above '9' (57) subtract 55,
                            ' otherwise subtract 48. For example, 'A' gives 10.
                            If (bytCRC1 > 57) Then  'if 10 or higher
                                bytCRC1 -= 55
                            Else               'if 0-9
                                bytCRC1 -= 48
                            End If
                            If (bytCRC2 > 57) Then  'if 10 or higher
                                bytCRC2 -= 55
                            Else               'if 0-9
                                bytCRC2 -= 48
                            End If

                            ' Each nibble becomes 4 binary digits, so "A3" at 41 and 42 gives
                            ' "10100011". Characters 43 and 44 append 8 more, filling the 16-digit
                            ' label.
                            lblFaults1.Text = Convert.ToString(bytCRC1, 2).PadLeft(4, "0"c) & Convert.ToString(bytCRC2, 2).PadLeft(4, "0"c)

                            bytCRC1 = Asc(gRxd1.Substring(43, 1))
                            bytCRC2 = Asc(gRxd1.Substring(44, 1)) 'get the second first byte

                            If (bytCRC1 > 57) Then  'if 10 or higher
                                bytCRC1 -= 55
                            Else               'if 0-9
                                bytCRC1 -= 48
                            End If
                            If (bytCRC2 > 57) Then  'if 10 or higher
                                bytCRC2 -= 55
                            Else               'if 0-9
                                bytCRC2 -= 48
                            End If

                            'assemble the binary string from the hex vaulue in the file into the localize txt box
                            lblFaults1.Text = lblFaults1.Text & Convert.ToString(bytCRC1, 2).PadLeft(4, "0"c) & _
                    Convert.ToString(bytCRC2, 2).PadLeft(4, "0"c)

                        End If
                    End If
                ElseIf bytNumBytes1 = 7 Then

                    'this code only for the health trac resolver data
                    Dim currentBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(gRxd1)
                    Dim currentString As String = ""


                    ' Characters 2 to 5 of the 7-byte resolver reply are shifted down by '0' and
                    ' written in hex. For example, '7' becomes "7".
                    For int = 2 To 5
                        ' Byte arithmetic is overflow-checked. A character below '0' throws here,
                        ' and the Catch block treats that like a port failure.
                        currentBytes(int) -= 48
                        currentString += Hex(currentBytes(int))
                    Next
                    lblOther1.Text = currentString
                    lblOther1.ForeColor = Color.Red

                    ' The resolver read returns before the retry count is reset.
                    Exit Sub
                Else
                    ' A reply of the expected length that is shorter than 13 bytes and not 7
                    ' counts as success without further checks.
                    bytRetries1 = 0 'clear retrys and enable
                    txtError1.Text = "" 'clear the txt box error log system
                End If

            Else

                ' A short reply or a timeout lands here. Extra bytes beyond the expected length
                ' also fail this test, because the receive flag is only set on an exact length
                ' match.
                bytRetries1 += 1 'add the retrie to the event log
            End If

        Catch excep As Exception
            'if there is an expption error with the com port
            strReturn = " Excepion "
            ' The panels are returned to their idle state here, so a port that fails to open or
            ' write leaves the channel stopped.
            blnRun1 = False
            blnReadOther1 = False
            Timer1.Enabled = False 'disable the timer
            btnStatus1.Text = "STATUS" 'and return to defualt coloer
            pnlRun1.Enabled = True
            Call EnableResolverPanel1()
            btnStatus1.BackColor = Color.FloralWhite
            tspbPort1.Style = ProgressBarStyle.Blocks
            blnSuccessful = False
            blnException = True 'announce a full failer of the system
            bytRetries1 = 0 'clear retrys and enable
            Call MainError()
        Finally
            strTxt = ""
            ' Any nonzero count marks the call unsuccessful and appends a log entry, even when
            ' this call's own failure was already counted.
            If bytRetries1 > 0 Then 'if a commmunication error lets error log it
                blnSuccessful = False   'retrun the error flag status
                If gRxd1.Length > 0 Then
                    For int = 0 To gRxd1.Length() - 1
                        ' Each received character becomes two hex digits; for example, "$P" gives
                        ' "2450".
                        strTxt += Hex(CByte(Asc(gRxd1.Substring(int, 1)))).PadLeft(2, "0"c)
                    Next
                End If
                strReturn = Environment.NewLine & "Retry " & bytRetries1.ToString("0") & " - " & strReturn & Environment.NewLine & _
                "Received " & gRxd1.Length.ToString() & " Bytes - " & strTxt & Environment.NewLine
                ' more than 10 retries or a blnException flag ends the run
                txtError1.Text = txtError1.Text & strReturn
                ' More than 10 consecutive failures, or an exception, stops the channel. The count
                ' resets, the error panel is shown, Panel1 is locked until its close button is
                ' pressed, and the port is closed.
                If bytRetries1 > 10 Or blnException Then
                    'set the pannel back to the startup condision
                    pnlRun1.Enabled = True
                    Call EnableResolverPanel1()
                    tspbPort1.Style = ProgressBarStyle.Blocks
                    bytRetries1 = 0 'clear retrys and enable
                    Panel1.Enabled = False
                    txtError1.Select(0, 0) 'select the begining of the txt box
                    pnlError1.BringToFront() 'bring up the error message panel
                    btnStatus1.Text = "STATUS"
                    btnStatus1.BackColor = Color.FloralWhite
                    blnRun1 = False
                    blnReadOther1 = False
                    Timer1.Enabled = False
                    blnException = True
                    ' Close errors are ignored so the panel reset above always completes.
                    Try
                        If SrlPort1.IsOpen Then
                            SrlPort1.Close()
                        End If
                    Catch ecp As Exception
                    End Try
                End If
            End If
            ' In shared-port mode Timer3 drives polling, so Timer1 is not re-armed. This runs
            ' after every exit, including Exit Sub.
            If (blnRun1 And Not blnDuel) _
            Or blnReadOther1 Then
                Timer1.Enabled = True
            End If
            ' With no polling or resolver read active, the port is released after each command.
            If blnRun1 = False And blnReadOther1 = False _
            AndAlso SrlPort1.IsOpen() Then  'Close the serial port if the contrue button is not down and we are not colecting data
                SrlPort1.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Channel 2 counterpart of Communicate1, with the same framing, offsets, retry limit and
    ''' cleanup on SrlPort2. Its Static bytRetries2 is the retry count across calls.
    ''' </summary>
    Public Sub Communicate2(ByVal strTxd As String, ByVal bytNumBytes As Byte, _
ByRef blnSuccessful As Boolean, ByRef blnException As Boolean, ByVal blnCollectData As Boolean)
        Static bytRetries2 As Byte  'retry count kept between calls
        Dim int As Integer = 0
        Dim strTxt As String = ""
        Dim bytSum As Byte = 0
        Dim bytCRC1, bytCRC2 As Byte
        Dim strReturn As String = ""

        blnSuccessful = True    'sets the return varible
        blnException = False    'sets the error varible

        Try
            bytNumBytes2 = bytNumBytes
            'first instance of communication to be succussful
            If SrlPort2.IsOpen = False Then
                SrlPort2.Open()
            End If
            'clears the buffer so it dose not cantain info from previus communicatoins
            With SrlPort2
                Call .DiscardOutBuffer()
                Call .DiscardInBuffer()
            End With
            gRxd2 = ""  'clears the received data bufer
            blnReceived2 = False    'set recived flag to false
            SrlPort2.Write(strTxd)  'send the command string for the function called
            Do While SrlPort2.BytesToWrite  'wait unill bytes are send
            Loop
            ' Wait for the data to fill up RxBuf or time out
            gdblDelay2 = DateAndTime.Timer + 0.15
            While DateAndTime.Timer <= gdblDelay2 And Not blnReceived2   'wait unill received flag set to true
                ' (could keep track of how many times we pass through this loop
                ' or compare the current time to when we started looping
                ' and time out if no data is receieved.)
                Application.DoEvents() 'by using doevents it dose not lockup the system
            End While

            ' Only an exact-length reply is parsed. Anything else counts as a retry below.
            If gRxd2.Length = bytNumBytes2 Then   'verify the nubmer of bytes recived = the number of bytes expected
                'if the correct number of data bytes have been entered and only dose the following code.
                'First check that all the data has been collected
                If bytNumBytes2 >= 13 Then  'verify check the bytes
                    For int = 0 To strTxd.Length() - 1  'the the full length of the string sent out tp the motorjoy
                        ' to verify the echo response.
                        If (Not (gRxd2.Substring(int, 1) = strTxd.Substring(int, 1))) Then  'if ther is an echo error at the
                            'first character that dose not match
                            bytRetries2 += 1 'add the retrie to the event log
                            strReturn = " Echo Error " 'start the error message
                            Exit Sub 'exit sub if any char does not line up.
                        End If
                    Next

                    If Not blnCollectData Then  'if there is no need to repive data
                        bytRetries2 = 0 'clear retrys and exeply
                        Exit Sub
                    End If
                    If bytNumBytes2 > 13 Then
                        'if there is a need to collect data
                        'if the incoming string to verify CRC is longer than just the echo command
                        For int = 14 To gRxd2.Length() - 6 'remove the echo response from the Crc calculation
                            ' The checksum covers characters 14 to Length-6, as on channel 1.
                            bytCRC1 = Asc(gRxd2.Substring(int, 1))  ' gets the ascci value to process
                            bytSum = bytSum Xor bytCRC1 'sum
                        Next
                        bytCRC1 = bytSum >> 4  'high nibble of the Byte
                        bytCRC2 = bytSum And &HF 'To get MSB and LSB of the Byte

                        If bytCRC1 > 9 Then 'working out crc conversion nuber
                            bytCRC1 = bytCRC1 + 55
                        Else
                            bytCRC1 = bytCRC1 + 48
                        End If

                        If bytCRC2 > 9 Then 'working out crc conversion nuber
                            bytCRC2 = bytCRC2 + 55
                        Else
                            bytCRC2 = bytCRC2 + 48
                        End If

                        'tests the checksum agenst the date in the string
                        If Not (Chr(bytCRC1) = gRxd2.Substring(bytNumBytes2 - 4, 1)) _
                Or Not (Chr(bytCRC2) = gRxd2.Substring(bytNumBytes2 - 3, 1)) Then '  verify Check sum
                            bytRetries2 += 1 'add the retrie to the event log
                            strReturn = " CRC Error " 'start the error message

                        Else
                            'the data is complete and the CRC is good
                            'if the incoming string  is just the echo command
                            bytRetries2 = 0 'clear retrys and enable
                            txtError2.Text = "" 'clear the txt box error log
                            ' Same fixed offsets as channel 1, valid only for the 50-byte reply.
                            lblRPM2.Text = gRxd2.Substring(22, 4)
                            lblVoltage2.Text = gRxd2.Substring(29, 3)
                            lblAmps2.Text = gRxd2.Substring(35, 3)
                            'over ride the defult set by the txtcolums when this command is sent out
                            bytCRC1 = Asc(gRxd2.Substring(41, 1))
                            bytCRC2 = Asc(gRxd2.Substring(42, 1)) 'get the second first byte
                            If (bytCRC1 > 57) Then  'if 10 or higher
                                bytCRC1 -= 55
                            Else               'if 0-9
                                bytCRC1 -= 48
                            End If
                            If (bytCRC2 > 57) Then  'if 10 or higher
                                bytCRC2 -= 55
                            Else               'if 0-9
                                bytCRC2 -= 48
                            End If

                            'assemble the binary string from the hex vaulue in the file into the localize txt box
                            lblFaults2.Text = Convert.ToString(bytCRC1, 2).PadLeft(4, "0"c) & Convert.ToString(bytCRC2, 2).PadLeft(4, "0"c)

                            bytCRC1 = Asc(gRxd2.Substring(43, 1))
                            bytCRC2 = Asc(gRxd2.Substring(44, 1)) 'get the second first byte

                            If (bytCRC1 > 57) Then  'if 10 or higher
                                bytCRC1 -= 55
                            Else               'if 0-9
                                bytCRC1 -= 48
                            End If
                            If (bytCRC2 > 57) Then  'if 10 or higher
                                bytCRC2 -= 55
                            Else               'if 0-9
                                bytCRC2 -= 48
                            End If

                            'assemble the binary string from the hex vaulue in the file into the localize txt box
                            lblFaults2.Text = lblFaults2.Text & Convert.ToString(bytCRC1, 2).PadLeft(4, "0"c) & _
                    Convert.ToString(bytCRC2, 2).PadLeft(4, "0"c)

                        End If
                    End If
                ElseIf bytNumBytes2 = 7 Then

                    'this code only for the health trac resolver data
                    Dim currentBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(gRxd2)
                    Dim currentString As String = ""


                    ' A character below '0' throws on Byte underflow and ends in the Catch block.
                    For int = 2 To 5
                        currentBytes(int) -= 48
                        currentString += Hex(currentBytes(int))
                    Next
                    lblOther2.Text = currentString
                    lblOther2.ForeColor = Color.Red

                    Exit Sub
                Else
                    bytRetries2 = 0 'clear retrys and enable
                    txtError2.Text = "" 'clear the txt box error log system

                End If
            Else

                bytRetries2 += 1 'add the retrie to the event log
            End If

        Catch excep As Exception
            'if there is an expption error with the com port
            strReturn = " Exception "
            blnRun2 = False
            Timer2.Enabled = False
            bytRetries2 = 0
            pnlRun2.Enabled = True
            Call EnableResolverPanel2()
            Timer2.Enabled = False 'disable the timer
            btnStatus2.Text = "STATUS" 'and return to defualt coloer,
            blnReadOther2 = False
            blnSuccessful = False
            blnException = True 'announce a full failer of the system
            btnStatus2.BackColor = Color.FloralWhite
            tspbPort2.Style = ProgressBarStyle.Blocks
            Call MainError()
        Finally
            strTxt = ""
            If bytRetries2 > 0 Then 'if a commmunication error lets error log it
                blnSuccessful = False 'retrun the error flag status
                If gRxd2.Length > 0 Then
                    For int = 0 To gRxd2.Length() - 1
                        strTxt += Hex(CByte(Asc(gRxd2.Substring(int, 1)))).PadLeft(2, "0"c)
                    Next
                End If
                strReturn = Environment.NewLine & "Retry " & bytRetries2.ToString("0") & " - " & strReturn & Environment.NewLine & _
                "Received " & gRxd2.Length.ToString() & " Bytes - " & strTxt & Environment.NewLine
                txtError2.Text = txtError2.Text & strReturn
                'if more than 10 retries pop an error message
                If bytRetries2 > 10 Or blnException Then
                    'set the pannel back to the startup condision
                    pnlRun2.Enabled = True
                    Call EnableResolverPanel2()
                    tspbPort2.Style = ProgressBarStyle.Blocks
                    bytRetries2 = 0
                    Panel2.Enabled = False
                    txtError2.Select(0, 0) 'select the begining of the txt box
                    pnlError2.BringToFront() 'bring up the error message panel
                    btnStatus2.Text = "STATUS"
                    btnStatus2.BackColor = Color.FloralWhite
                    blnRun2 = False
                    blnReadOther2 = False
                    Timer2.Enabled = False
                    blnException = True
                    Try
                        If SrlPort2.IsOpen Then
                            SrlPort2.Close()
                        End If
                    Catch ecp As Exception
                    End Try
                End If
            End If
            ' Not re-armed in shared-port mode, where Timer3 polls.
            If (blnRun2 And Not blnDuel) _
            Or blnReadOther2 Then
                Timer2.Enabled = True
            End If
            If blnRun2 = False And blnReadOther2 = False _
            AndAlso SrlPort2.IsOpen() Then   'Close the serial port if the contrue button is not down and we are not colecting data
                SrlPort2.Close()
            End If
        End Try
    End Sub

    'button pushes
    '----------------------------------------
    Private Sub btnStatus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatus1.Click

        'swich the run status flags for system 1
        blnRun1 = Not blnRun1

        If blnRun1 = True Then
            pnlOther1.Enabled = False
            btnStatus1.Text = "STOP"
            btnStatus1.BackColor = Color.Red

            tspbPort1.Style = ProgressBarStyle.Marquee 'start the progress bar
            ' In dual mode the channel 1 STATUS button also starts channel 2.
            If mnuModeDuel.Checked Then
                pnlOther2.Enabled = False
                blnRun2 = True

                tspbPort2.Style = ProgressBarStyle.Marquee 'start the progress bar2
                ' When both channels name the same port they cannot be open together, so Timer3
                ' alternates them. Otherwise each channel has its own timer.
                If SrlPort1.PortName = SrlPort2.PortName Then
                    blnDuel = True
                    Timer3.Enabled = True
                Else
                    Timer1.Enabled = True
                    Timer2.Enabled = True
                End If
            Else
                Timer1.Enabled = True
            End If
        Else
            EnableResolverPanel1()
            If mnuModeDuel.Checked Then
                EnableResolverPanel2()
            End If
            btnStatus1.Text = "STATUS"
            btnStatus1.BackColor = Color.FloralWhite
            Timer1.Enabled = False
            tspbPort1.Style = ProgressBarStyle.Blocks
            If SrlPort1.IsOpen Then
                SrlPort1.Close()
            End If
            If mnuModeDuel.Checked Then
                tspbPort2.Style = ProgressBarStyle.Blocks
                If SrlPort2.IsOpen Then
                    SrlPort2.Close()
                End If
                blnDuel = False
                blnRun2 = False
                Timer2.Enabled = False
                Timer3.Enabled = False
            End If
        End If
    End Sub

    Private Sub btnStatus2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatus2.Click
        'swich the run status flags for system 2
        blnRun2 = Not blnRun2
        If blnRun2 = True Then
            DisableOtherPanels()
            btnStatus2.Text = "STOP"
            btnStatus2.BackColor = Color.Red
            tspbPort2.Style = ProgressBarStyle.Marquee 'start the progress bar
            Timer2.Enabled = True
        Else
            EnableOtherPanels()
            btnStatus2.Text = "STATUS"

            If SrlPort2.IsOpen Then
                SrlPort2.Close()
            End If
            tspbPort2.Style = ProgressBarStyle.Blocks
            btnStatus2.BackColor = Color.FloralWhite
            Timer2.Enabled = False
        End If
    End Sub
    '----------------------------------------------
    ' halt button
    '-----------------------------------------
    Private Sub btnHLT1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHLT1.Click 'halt pushed during regular run time
        Dim blnSuccessful1 As Boolean = False
        Dim blnSuccessful2 As Boolean = False

        Dim blnException1 As Boolean = False
        ' While polling, halt is queued for the next tick. When idle it is sent directly, with up
        ' to 11 attempts (0 To 10).
        If blnRun1 Or blnRun2 Then

            blnSendHault1 = True
            If mnuModeDuel.Checked Then
                blnSendHault2 = True
            End If
        Else

            Dim intCmdDly As Integer = 0
            For intCmdDly = 0 To 10
                If Not blnSuccessful1 Then
                    Call Communicate1(strHalt, 13, blnSuccessful1, blnException1, False)
                End If
                ' In dual mode the loop ends only when both channels succeed or an exception is
                ' reported.
                If mnuModeDuel.Checked And Not blnSuccessful2 Then
                    Call Communicate2(strHalt, 13, blnSuccessful2, blnException1, False)
                    If (blnSuccessful1 And blnSuccessful2) Or blnException1 Then
                        Exit Sub
                    End If
                ElseIf blnSuccessful1 = True Or blnException1 = True Then
                    Exit For
                End If

            Next

        End If
    End Sub
    '-----------------------------------------
    Private Sub btnHLT2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHLT2.Click 'halt pushed during regular run time
        Dim blnSuccessful As Boolean = False
        Dim blnException As Boolean = False

        If blnRun1 Or blnRun2 Then
            blnSendHault2 = True
        Else
            Dim intCmdDly As Integer = 0
            For intCmdDly = 0 To 10
                If Not blnSuccessful Then
                    Call Communicate2(strHalt, 13, blnSuccessful, blnException, False)
                End If
                If blnSuccessful = True Or blnException = True Then
                    Exit For
                End If
            Next

        End If

    End Sub
    
    ''' <summary>
    ''' Returns the resolver controls to idle after a stop or failure.
    ''' </summary>
    Public Sub EnableResolverPanel1()
        pnlOther1.Enabled = True
        btnOther1.Text = "Read"
        lblOther1.ForeColor = Color.Black
        btnOther1.BackColor = Color.FloralWhite
        tspbPort1.Style = ProgressBarStyle.Blocks
    End Sub
    Public Sub EnableResolverPanel2()
        pnlOther2.Enabled = True
        btnOther2.Text = "Read"
        lblOther2.ForeColor = Color.Black
        btnOther2.BackColor = Color.FloralWhite
        tspbPort2.Style = ProgressBarStyle.Blocks
    End Sub

    Public Sub EnableOtherPanels()
        pnlOther1.Enabled = True
        pnlOther2.Enabled = True
        btnOther2.Text = "Read"
        btnOther1.Text = "Read"
        lblOther2.ForeColor = Color.Black
        btnOther2.BackColor = Color.FloralWhite
        lblOther1.ForeColor = Color.Black
        btnOther1.BackColor = Color.FloralWhite
    End Sub

    Public Sub DisableOtherPanels()

        pnlOther1.Enabled = False
        pnlOther2.Enabled = False

    End Sub


    Private Sub btnRUN1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRUN1.Click
        Dim blnSuccessful1 As Boolean = False
        Dim blnSuccessful2 As Boolean = False

        Dim blnException1 As Boolean = False
        blnReadOther1 = False
        blnReadOther2 = False

        ' Queued while polling; when idle, up to 11 direct attempts.
        If blnRun1 Or blnRun2 Then
            blnSendRun1 = True
            If mnuModeDuel.Checked Then
                blnSendRun2 = True
            End If
        Else

            Dim intCmdDly As Integer = 0
            For intCmdDly = 0 To 10
                If Not blnSuccessful1 Then
                    Call Communicate1(strRun, 13, blnSuccessful1, blnException1, False)
                    If blnSuccessful2 And blnException1 Then
                        Exit For
                    End If
                End If
                If mnuModeDuel.Checked And Not blnSuccessful2 Then
                    Call Communicate2(strRun, 13, blnSuccessful2, blnException1, False)
                    ' An exception on channel 2 counts it as done so the loop can finish.
                    If blnException1 Then
                        blnSuccessful2 = True
                    End If
                    If blnSuccessful1 And blnSuccessful2 Then
                        Exit Sub
                    End If
                ElseIf blnSuccessful1 Or blnException1 Then
                    blnSuccessful2 = True
                    Exit Sub
                End If

            Next

        End If

    End Sub

    Private Sub btnRUN2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRUN2.Click 'halt pushed during regular run time
        Dim blnSuccessful As Boolean = False
        Dim blnException As Boolean = False
        blnReadOther2 = False
        If blnRun1 Or blnRun2 Then
            blnSendRun2 = True
        Else
            Dim intCmdDly As Integer = 0
            For intCmdDly = 0 To 10
                If Not blnSuccessful Then
                    Call Communicate2(strRun, 13, blnSuccessful, blnException, False)
                End If
                If blnSuccessful = True Or blnException = True Then
                    Exit For
                End If
            Next

        End If
    End Sub

    Private Sub btnSpeed1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeed1.Click
        ' The frame is built before the branch, but the queued path rebuilds it in SendButtons
        ' from the text box at send time.
        Dim strSpeed1 As String = speed1()
        Dim blnSuccessful1 As Boolean = False
        Dim blnSuccessful2 As Boolean = False
        Dim blnException1 As Boolean = False
        If blnRun1 Or blnRun2 Then
            blnSendSpeed1 = True
            If mnuModeDuel.Checked Then
                blnSendSpeed2 = True
            End If
        ElseIf Not strSpeed1 = "" Then
            ' An empty frame means building failed, so nothing is sent.
            Dim intCmdDly As Integer = 0
            For intCmdDly = 0 To 10
                If Not blnSuccessful1 Then
                    Call Communicate1(strSpeed1, 16, blnSuccessful1, blnException1, False)
                    If blnSuccessful2 And blnException1 Then
                        Exit For
                    End If
                End If
                If mnuModeDuel.Checked And Not blnSuccessful2 Then
                    Call Communicate2(strSpeed1, 16, blnSuccessful2, blnException1, False)
                    If (blnSuccessful1 And blnSuccessful2) Or blnException1 Then
                        Exit Sub
                    End If
                ElseIf blnSuccessful1 = True Or blnException1 = True Then
                    Exit For
                End If

            Next

        End If

    End Sub

    Private Sub btnSpeed2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeed2.Click 'speed button during regular run time
        Dim strSpeed2 As String = speed2()
        Dim blnSuccessful As Boolean
        Dim blnException As Boolean

        If blnRun1 Or blnRun2 Then
            blnSendSpeed2 = True
        ElseIf Not strSpeed2 = "" Then
            Dim intCmdDly As Integer = 0
            For intCmdDly = 0 To 10
                Call Communicate2(strSpeed2, 16, blnSuccessful, blnException, False)
                If blnSuccessful = True Or blnException = True Then
                    Exit For
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Sends at most one queued command per call, in the order halt 1, halt 2, speed 1, speed 2,
    ''' run 1, run 2. The others stay queued for later ticks. The flag is cleared before sending, so
    ''' a failed send is not repeated.
    ''' </summary>
    Public Sub SendButtons()

        Dim blnSuccessful As Boolean = False
        Dim blnException As Boolean = False
        ' While polling runs, buttons only set these flags instead of sending, so a command never
        ' interleaves with a poll in progress.
        If blnSendHault1 Then 'if a halt button is pressed and is true send the halt code to the joystick
            blnSendHault1 = False
            Call Communicate1(strHalt, 13, blnSuccessful, blnException, False)
        ElseIf blnSendHault2 Then 'if a halt button is pressed and is true send the halt code to the joystick
            blnSendHault2 = False
            Call Communicate2(strHalt, 13, blnSuccessful, blnException, False)
        ElseIf blnSendSpeed1 Then
            Dim strSpeed1 As String = speed1()
            blnSendSpeed1 = False
            Call Communicate1(strSpeed1, 16, blnSuccessful, blnException, False)
        ElseIf blnSendSpeed2 Then
            Dim strSpeed2 As String = If(mnuModeDuel.Checked, speed1(), speed2())
            blnSendSpeed2 = False
            Call Communicate2(strSpeed2, 16, blnSuccessful, blnException, False)

        ElseIf blnSendRun1 Then
            blnSendRun1 = False
            Call Communicate1(strRun, 13, blnSuccessful, blnException, False)
        ElseIf blnSendRun2 Then
            blnSendRun2 = False
            Call Communicate2(strRun, 13, blnSuccessful, blnException, False)

        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped first so the DoEvents wait cannot run another tick into
        ' Communicate1. The Finally block in Communicate1 re-arms it.
        Timer1.Enabled = False
        Dim blnSuccessful, blnException As Boolean
        If Not blnReadOther1 Then
            Call Communicate1(strStat, 50, blnSuccessful, blnException, True)
        Else
            Call Communicate1(strOther, 7, blnSuccessful, blnException, False)
        End If
        ' After an exception the channel is stopped, and queued commands wait until polling is
        ' restarted.
        If Not blnException Then
            Call SendButtons()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Dim blnSuccessful, blnException As Boolean
        If Not blnReadOther2 Then
            Call Communicate2(strStat, 50, blnSuccessful, blnException, True)
        Else
            Call Communicate2(strOther, 7, blnSuccessful, blnException, False)
        End If
        If Not blnException Then
            Call SendButtons()
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        ' Queued button commands go out before polling. Each channel's port is closed after its
        ' exchange, so the other SerialPort object can open the same port name. The timer is
        ' re-armed only while either channel runs.
        SendButtons()
        ' A channel 2 command leaves its port open while polling runs; channel 1 needs the name.
        If SrlPort2.IsOpen Then
            SrlPort2.Close()
        End If
        ' One variable takes both ByRef results; they are not inspected.
        Dim blnDummy As Boolean
        If blnRun1 Then
            Call Communicate1(strStat, 50, blnDummy, blnDummy, True)
            Call Communicate1(strOther, 7, blnDummy, blnDummy, False)
            If SrlPort1.IsOpen Then
                SrlPort1.Close()
            End If
        End If
        If blnRun2 Then
            Call Communicate2(strStat, 50, blnDummy, blnDummy, True)
            Call Communicate2(strOther, 7, blnDummy, blnDummy, False)
            If SrlPort2.IsOpen Then
                SrlPort2.Close()
            End If
        End If
        If blnRun1 Or blnRun2 Then
            Timer3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Close errors are ignored so the form can always close.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Close serial port before closing MotorJoy
        Try
            If SrlPort1.IsOpen Then
                SrlPort1.Close()
            End If
            If SrlPort2.IsOpen Then
                SrlPort2.Close()
            End If
        Catch excep As Exception
        End Try
    End Sub

    'Fill in the COM ports available
    Public Sub FillCOMMenu()
        Dim I As Integer
        Dim strCurrentItem1 As String
        Dim strCurrentItem2 As String
        ' Only ports present now are listed; the saved port name is kept even if missing.
        Dim strPortList() As String = IO.Ports.SerialPort.GetPortNames
        ' Keep list of ports available
        Dim myItem1 As New ToolStripMenuItem
        Dim myItem2 As New ToolStripMenuItem
        Try

            strCurrentItem1 = "mnu" & SrlPort1.PortName
            strCurrentItem2 = "mnu" & SrlPort2.PortName
            ' Ensure list doesnt repeat
            mnuCOM1.DropDownItems.Clear()
            mnuCOM2.DropDownItems.Clear()

            ' Update COM port menu list
            For I = 0 To strPortList.Length - 1
                myItem1 = New ToolStripMenuItem
                myItem2 = New ToolStripMenuItem
                ' Item names are "mnu" plus the port name; this is what the current-port
                ' comparison below relies on.
                myItem1.Name = "mnu" & strPortList(I).ToString
                myItem2.Name = "mnu" & strPortList(I).ToString
                myItem1.Text = strPortList(I).ToString
                myItem2.Text = strPortList(I).ToString

                ' Check if port name is already in list
                Dim blnAddPort = True
                For J As Integer = 0 To mnuCOM1.DropDownItems.Count - 1
                    If myItem1.Name = mnuCOM1.DropDownItems.Item(J).Name Then
                        blnAddPort = False
                    End If
                Next

                If blnAddPort = True Then
                    ' Add to COM port list
                    mnuCOM1.DropDownItems.Insert(I, myItem1)
                    ' Both menus get the same ports at the same index, so they stay aligned.
                    mnuCOM2.DropDownItems.Insert(I, myItem2)
                    If myItem1.Name = strCurrentItem1 Then
                        myItem1.Checked = True
                    End If

                    If myItem2.Name = strCurrentItem2 Then
                        myItem2.Checked = True
                    End If
                End If

            Next

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The settings folder must exist before INIWrite can create the file.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not (Directory.Exists(g_AppFolder)) Then
            Directory.CreateDirectory(g_AppFolder)
        End If

        ' Init runs after INIRead so it sees the saved mode when enabling the run panel.
        Call INIRead()
        Call Init()
        Call FillCOMMenu()
        blnSendHault1 = False
        blnSendHault2 = False
        blnSendSpeed1 = False
        blnSendSpeed2 = False
        blnReadOther1 = False
        blnReadOther2 = False

    End Sub

    ''' <summary>
    ''' Runs on a serial-port thread, not the UI thread. Communicate1 only reads the flag and buffer
    ''' it fills.
    ''' </summary>
    Private Sub SrlPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SrlPort1.DataReceived
        'Update delay
        Try
            ' The port can be closed between the event being queued and this handler running;
            ' reading then would throw.
            If SrlPort1.IsOpen() = False Then
                Exit Sub
            End If

            gdblDelay1 = DateAndTime.Timer + 0.2
            gRxd1 += SrlPort1.ReadExisting 'collect partial serial data and assembles a full data string
            ' The flag is set only on an exact match, so an overlong reply never ends the wait
            ' early.
            If gRxd1.Length = bytNumBytes1 Then   'verfy when we have the corect number of data bytes entered
                blnReceived1 = True 'when full data sting has been collected, set the revied arg to true
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SrlPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SrlPort2.DataReceived
        'Update delay
        Try
            If SrlPort2.IsOpen() = False Then
                Exit Sub
            End If

            gdblDelay2 = DateAndTime.Timer + 0.2
            gRxd2 += SrlPort2.ReadExisting 'collect partial serial data and assembles a full data string
            If gRxd2.Length = bytNumBytes2 Then   'verfy when we have the corect number of data bytes entered
                blnReceived2 = True 'when full data sting has been collected, set the revied arg to true
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuCOM1_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuCOM1.DropDownItemClicked
        Dim I As Integer = 0
        Dim J As Integer
        Try
            Dim Mnu1 As New ToolStripMenuItem

            ' Close serial port before changing port
            If SrlPort1.IsOpen Then
                ' SerialPort rejects a PortName change while open.
                SrlPort1.Close()
            End If

            ' Find com port in list
            For I = 0 To mnuCOM1.DropDownItems.Count - 1
                ' J stays 0 when no item reports Selected, so the first port is chosen.
                If mnuCOM1.DropDownItems.Item(I).Selected Then
                    J = I
                End If
                ' Turn off checked box for all menu items
                Mnu1 = mnuCOM1.DropDownItems.Item(I)
                Mnu1.Checked = False
            Next
            ' Turn on checked box for selected menu item
            Mnu1 = mnuCOM1.DropDownItems.Item(J)


            Mnu1.Checked = True
            ' The choice is saved at once, so it survives a restart.
            SrlPort1.PortName = Mnu1.Text
            tssPort1.Text = "PORT1 : " & Mnu1.Text
            ' Write com port selection to config ini file
            Call INIWrite()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuMode_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuMode.DropDownItemClicked

        Dim current As New ToolStripMenuItem

        Try

            ' Item 0 is Single and item 1 is Duel, in designer order. All are unchecked first so
            ' exactly one ends up checked.
            For i As Integer = 0 To 1
                current = mnuMode.DropDownItems.Item(i)
                current.Checked = False

            Next

            ' Dual mode disables the channel 2 run panel because channel 1's buttons drive both.
            If mnuMode.DropDownItems.Item(0).Selected Then
                current = mnuMode.DropDownItems.Item(0)
                current.Checked = True
                pnlRun2.Enabled = True
            Else
                ' When item 0 was not selected, current still holds item 1 from the loop, so Duel
                ' gets checked.
                current.Checked = True
                pnlRun2.Enabled = False
            End If
            'update config file

            Call INIWrite()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub mnuCOM2_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuCOM2.DropDownItemClicked


        Dim I As Integer = 0
        Dim J As Integer

        Try
            Dim Mnu1 As New ToolStripMenuItem

            ' Close serial port before changing port
            If SrlPort2.IsOpen Then
                SrlPort2.Close()
            End If

            ' Find com port in list
            For I = 0 To mnuCOM2.DropDownItems.Count - 1
                If mnuCOM2.DropDownItems.Item(I).Selected Then
                    J = I
                End If
                ' Turn off checked box for all menu items
                Mnu1 = mnuCOM2.DropDownItems.Item(I)
                Mnu1.Checked = False
            Next
            ' Turn on checked box for selected menu item
            Mnu1 = mnuCOM2.DropDownItems.Item(J)

            Mnu1.Checked = True


            SrlPort2.PortName = Mnu1.Text
            tssPort2.Text = "PORT2 : " & Mnu1.Text

            ' Write com port selection to config ini file
            Call INIWrite()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuCOM1_DropDownOpened(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCOM1.DropDownOpened
        ' Get port list before displaying menu structure
        Call FillCOMMenu()
    End Sub

    Private Sub mnuCOM2_DropDownOpened(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCOM2.DropDownOpened
        ' Get port list before displaying menu structure
        Call FillCOMMenu()
    End Sub


    'adds the plus and minus and adds 0's to the subdial speed
    Private Sub txtSpeed1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpeed1.LostFocus

        ' Normalises to sign plus three digits. For example, "12" gives "+012" and "-5" gives
        ' "-005". A magnitude above 127 becomes "+000", and empty text becomes "+000". Text CInt
        ' cannot parse is left unchanged.
        Dim intDigit As Integer = 0
        Dim strPos As String = "0"
        Dim strVal As String
        Dim blnMinus As Boolean = False

        Try

            strVal = txtSpeed1.Text
            If strVal.Length > 0 Then
                ' With a leading sign, strPos keeps its "0" seed and the digits after the sign are
                ' appended. So "-" alone gives "-000".
                If Not strVal.Substring(0, 1) = "+" And Not strVal.Substring(0, 1) = "-" Then
                    strPos = strVal.Substring(0, 1)
                Else
                    If strVal.Substring(0, 1) = "-" Then
                        blnMinus = True
                    End If
                End If

                For intDigit = 1 To strVal.Length - 1
                    strPos = strPos & strVal.Substring(intDigit, 1)
                Next
                strPos = CInt(strPos).ToString("000")

                ' The limit applies to the magnitude, so -128 to -999 also reset to "+000".
                If CInt(strPos) > 127 Then
                    strPos = "000"
                    blnMinus = False
                End If
                If blnMinus = True Then
                    strPos = "-" & strPos
                Else
                    strPos = "+" & strPos
                End If

            Else
                strPos = "+000"
            End If

            txtSpeed1.Text = strPos

        Catch ex As Exception
        End Try

    End Sub
    'adds the plus and minus and adds 0's to the subdial speed

    Private Sub txtSpeed2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpeed2.LostFocus

        Dim intDigit As Integer = 0
        Dim strPos As String = "0"
        Dim strVal As String
        Dim blnMinus As Boolean = False

        Try

            strVal = txtSpeed2.Text
            If strVal.Length > 0 Then
                If Not strVal.Substring(0, 1) = "+" And Not strVal.Substring(0, 1) = "-" Then
                    strPos = strVal.Substring(0, 1)
                Else
                    If strVal.Substring(0, 1) = "-" Then
                        blnMinus = True
                    End If
                End If

                For intDigit = 1 To strVal.Length - 1
                    strPos = strPos & strVal.Substring(intDigit, 1)
                Next
                strPos = CInt(strPos).ToString("000")

                If CInt(strPos) > 127 Then
                    strPos = "000"
                    blnMinus = False
                End If
                If blnMinus = True Then
                    strPos = "-" & strPos
                Else
                    strPos = "+" & strPos
                End If

            Else
                strPos = "+000"
            End If

            txtSpeed2.Text = strPos

        Catch ex As Exception
        End Try

    End Sub
    'creates the running motorjoy speed strings
    Public Function speed2() As String
        Dim strReturn As String
        Dim bytSum As Byte = 110    'checksum of "PCRSP,"
        Dim strSpeed As String

        strSpeed = txtSpeed2.Text
        Try
            Dim strSend As String

            strSend = "$PCRSP," & strSpeed & "*"
            Dim bytChar As Byte
            For intCount As Integer = 0 To strSpeed.Length - 1
                bytSum = bytSum Xor CByte(Asc(strSpeed.Substring(intCount, 1)))

            Next
            bytChar = Asc(Hex(bytSum >> 4))       'high nibble to hex digit
            strSend = strSend & Chr(bytChar)
            bytChar = Asc(Hex(bytSum And &HF))     'low nibble to hex digit
            strSend = strSend & Chr(bytChar)
            strSend = strSend & vbCrLf
            strReturn = strSend


        Catch ex As Exception
            strReturn = ""
        End Try

        Return strReturn

    End Function
   'creates the running motorjoy speed strings
    Public Function speed1() As String
        Dim strReturn As String
        ' 110 is 0x6E, the XOR of "PCRSP,". The text-box characters are folded in on top so the
        ' digits after '*' cover everything between '$' and '*'.
        Dim bytSum As Byte = 110    'checksum of "PCRSP,"
        Dim strSpeed As String

        strSpeed = txtSpeed1.Text
        Try
            Dim strSend As String

            strSend = "$PCRSP," & strSpeed & "*"
            Dim bytChar As Byte
            ' An empty text box adds nothing, giving "$PCRSP,*" and a 14-character frame.
            For intCount As Integer = 0 To strSpeed.Length - 1
                bytSum = bytSum Xor CByte(Asc(strSpeed.Substring(intCount, 1)))

            Next
            ' Worked example for "+000": 110 XOR 43 = 69, then XOR 48 three times gives 117 =
            ' 0x75. That yields '7' and '5', so the frame is "$PCRSP,+000*75" plus CR LF, 16
            ' characters, matching the 16 bytes callers expect back.
            bytChar = Asc(Hex(bytSum >> 4))       'high nibble to hex digit
            strSend = strSend & Chr(bytChar)
            bytChar = Asc(Hex(bytSum And &HF))     'low nibble to hex digit
            strSend = strSend & Chr(bytChar)
            strSend = strSend & vbCrLf
            strReturn = strSend


        Catch ex As Exception
            strReturn = ""
        End Try

        Return strReturn

    End Function
    Private Sub btnError2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnError2.Click
        Panel2.Enabled = True
        txtError2.Text = ""
        pnlError2.SendToBack()
    End Sub

    ''' <summary>
    ''' Re-enables the channel panel that was locked after the retry limit.
    ''' </summary>
    Private Sub btnError1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnError1.Click
        Panel1.Enabled = True
        txtError1.Text = ""
        pnlError1.SendToBack()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Me.Enabled = False

        frmAbout.Show()

    End Sub

    Public Sub DisableRunPanels()

        pnlRun1.Enabled = False
        pnlRun2.Enabled = False
    End Sub

    Public Sub EnableRunPanels1()

        pnlRun1.Enabled = True

    End Sub

    Public Sub EnableRunPanels2()

        pnlRun2.Enabled = True

    End Sub
    Public Sub EnableRunPanels()

        pnlRun1.Enabled = True
        pnlRun2.Enabled = True

    End Sub


    ''' <summary>
    ''' Resolver reads reuse Timer1. The tick sends the resolver request instead of the status poll
    ''' while this flag is set.
    ''' </summary>
    Private Sub btnOther1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOther1.Click
        If Not blnReadOther1 Then
            blnReadOther1 = True

            pnlRun1.Enabled = False
            btnOther1.Text = "STOP"
            btnOther1.BackColor = Color.Red

            tspbPort1.Style = ProgressBarStyle.Marquee


            ' The run panel is disabled so status polling and resolver reads do not share the
            ' timer.
            Timer1.Enabled = True

        Else
            Timer1.Enabled = False
            Call EnableRunPanels1()
            blnReadOther1 = False
            btnOther1.Text = "Read"
            lblOther1.ForeColor = Color.Black
            tspbPort1.Style = ProgressBarStyle.Blocks
            btnOther1.BackColor = Color.FloralWhite

            If SrlPort1.IsOpen Then
                SrlPort1.Close()
            End If
        End If
    End Sub


    Private Sub btnOther2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOther2.Click

        If Not blnReadOther2 Then
            blnReadOther2 = True

            pnlRun2.Enabled = False
            btnOther2.Text = "STOP"
            btnOther2.BackColor = Color.Red
            tspbPort2.Style = ProgressBarStyle.Marquee

            Timer2.Enabled = True


        Else
            Timer2.Enabled = False
            pnlRun2.Enabled = True
            blnReadOther2 = False
            btnOther2.Text = "Read"
            tspbPort2.Style = ProgressBarStyle.Blocks
            lblOther2.ForeColor = Color.Black
            btnOther2.BackColor = Color.FloralWhite

            If SrlPort2.IsOpen Then
                SrlPort2.Close()
            End If
        End If
    End Sub
End Class
