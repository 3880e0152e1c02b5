' Stand-in for the multimeter itself, which is a device and is not rebuilt. It listens on
' 127.0.0.1 port 4000 + n for COM n, where the AxMSComm stand-in connects, and answers the
' program's commands from a state of its own: model, dial position, the signals at its inputs,
' the status flags and every setting the program sends.
' Usage: Meter.exe <COM number> <model>, e.g. "Meter.exe 1 99". Standard input takes
' "dial N", "input X", "input2 X", "flag P C" and "idn on|off"; each line received from the program
' is printed.
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets

Public Class Meter

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Const Overload As Double = 9.9E+37

    Private ReadOnly listener As TcpListener
    Private client As TcpClient
    Private ReadOnly model As String
    Private dial As Integer = 2
    Private signal, signal2 As Double
    Private status As Char() = New String("0"c, 23).ToCharArray()
    ' Primary function and range (0 is Auto), the secondary function ("" when the secondary
    ' display shows the temperature) and its range, and the other settings.
    Private func As String = "VOLT:DC"
    Private range As Double
    Private second As String = ""
    Private range2 As Double
    Private tempUnit As String = "CEL"
    Private settings As New Dictionary(Of String, String)
    Private squFreq As Double = 100
    Private squLevel As Integer = 128
    ' False while the meter leaves *IDN? unanswered, as one that goes silent after its status.
    Private identifies As Boolean = True

    ' Every line received from the program, in order.
    Public ReadOnly Received As New List(Of String)

    Public Sub New(ByVal com As Integer, ByVal model As String)
        Me.model = model
        listener = New TcpListener(IPAddress.Loopback, 4000 + com)
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Dim m As New Meter(CInt(args(0)), args(1))
        m.Start()
        Console.WriteLine("Meter " & args(1) & " on COM" & args(0) & " (127.0.0.1:" & (4000 + CInt(args(0))) & ")")
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            Console.WriteLine(m.Command(line))
            line = Console.ReadLine()
        End While
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub Start()
        listener.Start()
        Dim t As New Threading.Thread(AddressOf Serve)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
        SyncLock Me
            If client IsNot Nothing Then client.Close()
        End SyncLock
    End Sub

    ' Accepts one connection after another and answers each command line on it.
    Private Sub Serve()
        Try
            Do
                Dim c As TcpClient = listener.AcceptTcpClient()
                SyncLock Me
                    client = c
                End SyncLock
                Try
                    Dim stream As NetworkStream = c.GetStream()
                    Dim reader As New IO.StreamReader(stream, Text.Encoding.ASCII)
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        Console.WriteLine("< " & line)
                        Dim reply As String
                        SyncLock Me
                            Received.Add(line)
                            reply = Answer(line)
                        End SyncLock
                        Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(reply)
                        stream.Write(bytes, 0, bytes.Length)
                        line = reader.ReadLine()
                    End While
                Catch ex As IO.IOException
                End Try
                c.Close()
            Loop
        Catch ex As SocketException
            ' The listener was stopped.
        End Try
    End Sub

    ' A command typed at the stand-in: "dial N", "input X", "input2 X", "flag P C" or "idn on|off".
    Public Function Command(ByVal line As String) As String
        Dim words() As String = line.Trim().Split(" "c)
        SyncLock Me
            Select Case words(0)
                Case "dial"
                    dial = CInt(words(1))
                    func = DialFunction()
                    range = 0
                    second = ""
                Case "input"
                    signal = Double.Parse(words(1), Inv)
                Case "input2"
                    signal2 = Double.Parse(words(1), Inv)
                Case "flag"
                    status(CInt(words(1)) - 1) = words(2)(0)
                Case "idn"
                    identifies = words(1) = "on"
                Case Else
                    Return "commands: dial N, input X, input2 X, flag P C, idn on|off"
            End Select
        End SyncLock
        Return "ok"
    End Function

    ' The function the meter takes when its dial is turned to a position.
    Private Function DialFunction() As String
        Select Case dial
            Case 1
                Return "VOLT:AC"
            Case 4
                Return "RES"
            Case 5
                Return "DIOD"
            Case 6
                Return "CAP"
            Case 7, 8
                Return "CURR:DC"
            Case 9
                Return "SQU"
            Case Else
                Return "VOLT:DC"
        End Select
    End Function

    ' Answers every query of a command line in order; settings answer nothing.
    Private Function Answer(ByVal line As String) As String
        Dim reply As New Text.StringBuilder
        For Each part As String In line.Split(";"c)
            Dim cmd As String = part.Trim()
            Dim arg As String = ""
            Dim space As Integer = cmd.IndexOf(" "c)
            If space > 0 Then
                arg = cmd.Substring(space + 1).Trim()
                cmd = cmd.Substring(0, space)
            End If
            Dim text As String = Nothing
            Select Case cmd.ToUpperInvariant()
                Case "*IDN?"
                    If identifies Then text = "Fabrikam,DMM-" & model & ",000" & model & "017,1.14"
                Case "CAL:READ?"
                    ' The fourth character is the temperature-unit option: 1 offers C and F.
                    text = "0001"
                Case "CAL:MOD?"
                    text = model
                Case "STAT?"
                    Dim s As Char() = CType(status.Clone(), Char())
                    s(3) = If(second = "DBM", "M"c, If(second = "DBV", "V"c, "0"c))
                    s(16) = Chr(Asc("0") + dial - 1)
                    text = New String(s)
                Case "FETC?"
                    text = Fetch(If(arg = "@2", 2, 1))
                Case "CONF?"
                    text = Config(If(arg = "@2", 2, 1))
                Case "SOUR?"
                    text = "SQU," & squFreq.ToString(Inv) & "," & (squLevel * 100.0 / 256).ToString("0.000", Inv)
                Case "CALC:FUNC"
                    Dim f As String = arg.Split(","c)(0).ToUpperInvariant()
                    second = If(f = "DBM" Or f = "DBV", f, "")
                Case "SQU:FREQ"
                    squFreq = Double.Parse(arg, Inv)
                Case "SQU:DCYC:DEC", "SQU:PWID:DEC"
                    ' Duty cycle or pulse width: n/256 of the period either way.
                    squLevel = CInt(arg)
                Case "LLO", "GTL"
                Case Else
                    If cmd.StartsWith("CONF:") Then
                        Configure(cmd.Substring(5), arg)
                    ElseIf cmd.StartsWith("SYST:") Then
                        settings(cmd) = arg
                    End If
            End Select
            If text IsNot Nothing Then reply.Append(text & vbCrLf)
        Next
        Return reply.ToString()
    End Function

    ' CONF:<function> [range]. Frequency and pulse functions go to the secondary display, but for
    ' the frequency counter (FCOU) a frequency range is the primary one.
    Private Sub Configure(ByVal f As String, ByVal arg As String)
        If f.StartsWith("TEMP") Then
            func = "TEMP"
            range = 0
            second = ""
            If arg.Contains("FAR") Then tempUnit = "FAR" Else tempUnit = "CEL"
        ElseIf f = "FREQ" And func.StartsWith("FCOU") Then
            range = ParseRange(arg)
        ElseIf f = "FREQ" Or f.StartsWith("PULS") Then
            second = f
            range2 = ParseRange(arg)
        Else
            func = f
            range = ParseRange(arg)
            second = ""
        End If
    End Sub

    ' "5", "0.05", "10k", "500M", "10n"; none is Auto (0).
    Private Shared Function ParseRange(ByVal arg As String) As Double
        If arg = "" Then Return 0
        Dim scale As Double = 1
        Dim i As Integer = "pnumkMG".IndexOf(arg(arg.Length - 1))
        If i >= 0 Then
            scale = Math.Pow(10, (i - 4) * 3)
            arg = arg.Substring(0, arg.Length - 1)
        End If
        Dim value As Double
        If Not Double.TryParse(arg, NumberStyles.Float, Inv, value) Then Return 0
        Return value * scale
    End Function

    ' The function shown on a channel: 1 is the primary field, 2 the secondary. With a secondary
    ' function set, the meter shows it first and moves the input reading to channel 2.
    Private Function Channel(ByVal ch As Integer) As String
        If second <> "" Then Return If(ch = 1, second, func)
        Return If(ch = 1, func, "TEMP")
    End Function

    ' The ranges the meter has for a function at the current dial position.
    Private Function Ranges(ByVal f As String) As Double()
        Select Case True
            Case f = "TEMP", f = "DBM", f = "DBV"
                Return {1000}
            Case f.StartsWith("PULS:PWID"), f.StartsWith("PULS:NWID")
                Return {0.5, 5}
            Case f.StartsWith("PULS")
                Return {100}
            Case f = "FREQ"
                Return {100, 1000, 10000.0, 100000.0, 1000000.0}
            Case f.StartsWith("FCOU")
                Return {100, 1000, 10000.0, 100000.0, 1000000.0, 10000000.0, 100000000.0}
            Case f.StartsWith("RES"), f.StartsWith("CONT")
                Return {500, 5000.0, 50000.0, 500000.0, 5000000.0, 50000000.0, 500000000.0}
            Case f.StartsWith("COND")
                Return {0.0000005}
            Case f.StartsWith("DIOD")
                Return {2.1}
            Case f.StartsWith("CAP")
                Return {0.00000001, 0.0000001, 0.000001, 0.00001, 0.0001, 0.001, 0.01, 0.1}
            Case f.StartsWith("CURR") And dial = 7
                Return {0.0005, 0.005}
            Case f.StartsWith("CURR") And status(15) = "1"c
                Return {5, 10}
            Case f.StartsWith("CURR")
                Return {0.05, 0.5}
            Case dial = 3
                Return {0.05, 0.5, 1}
            Case Else
                Return {5, 50, 500, 1000}
        End Select
    End Function

    ' The range in use on a channel: the one set, or in Auto the smallest that holds the value.
    Private Function RangeOf(ByVal ch As Integer) As Double
        Dim f As String = Channel(ch)
        Dim setRange As Double = If(f = func, range, If(f = second, range2, 0))
        Dim list() As Double = Ranges(f)
        If setRange > 0 Then Return setRange
        For Each r As Double In list
            If Math.Abs(Value(f)) <= r Then Return r
        Next
        Return list(list.Length - 1)
    End Function

    ' The exponent of the last digit shown on a range: five digits, e.g. -4 for 5 V, -3 for 50 V.
    Private Shared Function Exponent(ByVal r As Double) As Integer
        Return CInt(Math.Floor(Math.Log10(r) + 0.000000001)) - 4
    End Function

    ' The quantity a function measures from the signals at the inputs.
    Private Function Value(ByVal f As String) As Double
        Select Case True
            Case f = "DBM"
                Return 10 * Math.Log10(signal * signal / 600 / 0.001)
            Case f = "DBV"
                Return 20 * Math.Log10(Math.Abs(signal))
            Case f = "TEMP" And func <> "TEMP", f = "FREQ" And Not func.StartsWith("FCOU"), f.StartsWith("PULS")
                Return signal2
            Case Else
                Return signal
        End Select
    End Function

    Private Function Fetch(ByVal ch As Integer) As String
        Dim f As String = Channel(ch)
        Dim v As Double = Value(f)
        Dim r As Double = RangeOf(ch)
        If Math.Abs(v) > r And f <> "DBM" And f <> "DBV" Then v = Math.Sign(v) * Overload
        Dim e As Integer = Exponent(r)
        If Math.Abs(v) < Overload Then v = Math.Round(v / Math.Pow(10, e)) * Math.Pow(10, e)
        Return v.ToString("+0.00000000E+00;-0.00000000E+00", Inv)
    End Function

    ' "<function> <range>,<exponent>"; a temperature also names its unit in characters 11-13.
    Private Function Config(ByVal ch As Integer) As String
        Dim f As String = Channel(ch)
        Dim r As Double = RangeOf(ch)
        Dim text As String = f & " " & r.ToString("R", Inv) & ","
        If f = "TEMP" Then text &= tempUnit & ","
        Return text & Exponent(r).ToString("+000;-000", Inv)
    End Function

End Class
