' Plain stand-in for a MotorJoy motor controller at the other end of a serial cable, reached
' through the SerialPort stand-in beside it. It answers the frames Form1 sends:
'   any '$' frame whose checksum is right is echoed; one whose checksum is wrong gets no reply;
'   $PCRCC,S (status) adds a 37-character sentence: RPM, volts, amps and a 16-bit fault word;
'   $PCRSP,+ddd (speed) sets the commanded speed; $PCRCC,R runs at it; $PCRCC,H halts;
'   99RA CR (resolver) gives "99", four characters '0' + one nibble of the shaft position, CR.
Imports System.Text

Friend Class MotorJoyController

    Private Const Volts As Integer = 24
    ' Fault word bits.
    Private Const Halted As Integer = &H1
    Private Const Damaged As Integer = &H2

    Private intSpeed As Integer
    Private blnRunning As Boolean
    ' A damaged frame came in since the last status sentence.
    Private blnDamaged As Boolean
    ' Shaft position in 1/65536 of a turn.
    Private dblPosition As Double
    Private ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    Private dblLast As Double

    Public Function Answer(ByVal sent As Byte()) As Byte()
        Dim strFrame As String = Encoding.ASCII.GetString(sent)
        Turn()
        If strFrame = "99RA" & vbCr Then
            Dim intPos As Integer = CInt(Math.Floor(dblPosition)) And &HFFFF
            Dim strReply As String = "99"
            For intShift As Integer = 12 To 0 Step -4
                strReply &= Chr(48 + ((intPos >> intShift) And &HF))
            Next
            Return Encoding.ASCII.GetBytes(strReply & vbCr)
        End If
        Dim intStar As Integer = strFrame.IndexOf("*"c)
        If Not strFrame.StartsWith("$") Or intStar < 0 Then Return Nothing
        Dim strBody As String = strFrame.Substring(1, intStar - 1)
        If strFrame.Length < intStar + 3 OrElse strFrame.Substring(intStar + 1, 2) <> Checksum(strBody) Then
            blnDamaged = True
            Return Nothing
        End If

        Dim strAnswer As String = strFrame
        Dim intNew As Integer
        If strBody = "PCRCC,S" Then
            strAnswer &= Status()
        ElseIf strBody = "PCRCC,R" Then
            blnRunning = True
        ElseIf strBody = "PCRCC,H" Then
            blnRunning = False
        ElseIf strBody.StartsWith("PCRSP,") AndAlso Integer.TryParse(strBody.Substring(6), intNew) Then
            intSpeed = intNew
        End If
        Return Encoding.ASCII.GetBytes(strAnswer)
    End Function

    Private Function Rpm() As Integer
        Return If(blnRunning, intSpeed, 0)
    End Function

    ' Advances the shaft by the RPM over the time since the last frame.
    Private Sub Turn()
        Dim dblNow As Double = Clock.Elapsed.TotalSeconds
        dblPosition = (dblPosition + Rpm() * (dblNow - dblLast) / 60 * 65536) Mod 65536
        If dblPosition < 0 Then dblPosition += 65536
        dblLast = dblNow
    End Sub

    Private Function Status() As String
        Dim intFaults As Integer = If(blnRunning, 0, Halted) Or If(blnDamaged, Damaged, 0)
        blnDamaged = False
        Dim intRpm As Integer = Rpm()
        Dim strBody As String = "PCRST,R," & If(intRpm < 0, "-", "+") & Math.Abs(intRpm).ToString("000") & _
            ",V," & Volts.ToString("000") & ",A," & (Math.Abs(intRpm) \ 4).ToString("000") & ",F," & intFaults.ToString("X4")
        Return "$" & strBody & "*" & Checksum(strBody) & vbCrLf
    End Function

    ' Upper-case hex XOR of every character between '$' and '*'.
    Private Shared Function Checksum(ByVal strBody As String) As String
        Dim intSum As Integer = 0
        For Each c As Char In strBody
            intSum = intSum Xor Asc(c)
        Next
        Return intSum.ToString("X2")
    End Function
End Class
