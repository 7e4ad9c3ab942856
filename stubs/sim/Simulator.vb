' Stands in for the spectrometer the program talks to over a serial line: a BIM (NIR), an SDCM2
' (UV/VIS), an SDCM3 or SDCM4 (UV/VIS for a "67..." spectrometer number, NIR for "24...") or an
' SDCM4 that reports a BASkit. It answers on the device end of a socat pseudo-terminal pair in the
' reply shapes the firmware classes parse, keeps what the program writes, and keeps it in a key=value
' state file that the next start reads back: memory blocks (comment, SC30) at once, the *para:
' values when "*para:save" comes.
' Usage: mono SpectrometerSim.exe <device end> <bim|sdcm2|sdcm3|sdcm4|baskit> <spectrometer number> <state file>
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Simulator
    Dim electronics As String
    ' SDCM3/SDCM4 answer "value unit" and move memory blocks with a "#<digits><length>" header;
    ' BIM/SDCM2 answer "label:<TAB>value" and move the comment with "C"/"B" and SC30 with *rdusr2/*wrusr2.
    Dim sdcm As Boolean
    Dim state_file As String
    Dim state As New Dictionary(Of String, String)
    Dim defaults As Dictionary(Of String, String)
    Dim stored As Dictionary(Of String, String) ' what the state file holds
    Dim port_out As FileStream
    Dim incoming As New BlockingCollection(Of Integer)
    Dim rnd As New Random()
    Dim gpio7 As String = "0"
    ReadOnly inv As CultureInfo = CultureInfo.InvariantCulture

    ' BIM/SDCM2 replies, as the sample replies in those classes: the label, a tab and the value
    ' right-aligned to the sample's width (the classes wait for the sample's length less 2).
    ReadOnly samples As New Dictionary(Of String, String) From {
        {"baud", "Baud:" & vbTab & "  115"}, {"spnum", "spectrometer number:" & vbTab & "596063"},
        {"pix", "pixel:" & vbTab & "  256"}, {"sdel", "ScanDelay:" & vbTab & "  500"}, {"sern", "serial number:" & vbTab & "2628"},
        {"fit0", "Fit0 Channel 1:" & vbTab & "3.231282e+02"}, {"fit1", "Fit1 Channel 1:" & vbTab & "3.231282e+02"},
        {"fit2", "Fit2 Channel 1:" & vbTab & "3.231282e+02"}, {"fit3", "Fit3 Channel 1:" & vbTab & "3.231282e+02"},
        {"fit4", "Fit4 Channel 1:" & vbTab & "3.231282e+02"}, {"offs", "Offset Channel 1:" & vbTab & "  37"},
        {"adcv", "ADC range (1-2V, 0-4V):" & vbTab & "1"}, {"adcr", "Adc resolution:" & vbTab & "16"},
        {"gain", "Gain Channel 1:" & vbTab & " 1.1"}, {"fast", "Fastscan:" & vbTab & "   50"}, {"pdag", "PDA gain:" & vbTab & "1"},
        {"adpw", "power down ADC (1-on, 0-off):" & vbTab & "0"}, {"sens", "Sensor:" & vbTab & "  37"},
        {"teccon", "TEC control mode:" & vbTab & "0"}, {"teckp", "TEC p-factor:" & vbTab & "10.000"},
        {"tecki", "TEC i-factor:" & vbTab & " 0.300"}, {"tecref", "TEC reference temperature:" & vbTab & " 30.0"},
        {"tectemp", "TEC temperature:" & vbTab & " 21.76"}, {"tempoffs", "Temperature offset:" & vbTab & "  0.00"}}
    ReadOnly units As New Dictionary(Of String, String) From {{"offs", "mV"}, {"adcv", "V"}, {"fast", "ms"}, {"sdel", "ms"}}

    Sub Main(args As String())
        electronics = args(1).ToLowerInvariant
        sdcm = electronics <> "bim" AndAlso electronics <> "sdcm2"
        state_file = args(3)
        load_defaults(args(2))
        defaults = New Dictionary(Of String, String)(state)
        If File.Exists(state_file) Then
            For Each line In File.ReadAllLines(state_file)
                Dim i = line.IndexOf("="c)
                If i > 0 Then state(line.Substring(0, i)) = line.Substring(i + 1)
            Next
        End If
        stored = New Dictionary(Of String, String)(state)
        ' Runs the reply code once so the first real replies are not slowed by the JIT (the port
        ' search reads after a fixed 20 ms).
        For Each c In {"*idn?", "*para:baud?", "*para:spnum?", "*para:pix?", "*meas:dark 1 1 1", "*meas:light 1 1 1", "*mmem:data? comment"}
            handle(c)
        Next

        Dim port_in As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        port_out = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim reader As New Threading.Thread(
            Sub()
                Dim buf(8191) As Byte
                Try
                    Do
                        Dim n = port_in.Read(buf, 0, buf.Length)
                        If n <= 0 Then Exit Do
                        For i = 0 To n - 1
                            incoming.Add(buf(i))
                        Next
                    Loop
                Catch ex As IOException
                End Try
                Environment.Exit(0) ' the pseudo-terminal pair is gone
            End Sub)
        reader.IsBackground = True
        reader.Start()

        Dim line_text As New StringBuilder
        Do
            Dim b = incoming.Take()
            Try
                If b = AscW("B") AndAlso line_text.Length = 0 AndAlso Not sdcm Then
                    ' "B" and the 1 KB comment come without a CR; what follows in the same write (the
                    ' CR of a comment read back, or '*' padding) is dropped.
                    keep_block("comment", clean(take(1024)))
                    Do While next_byte(100) >= 0
                    Loop
                    send({6})
                ElseIf b = 13 Then
                    Dim reply = handle(line_text.ToString)
                    If reply IsNot Nothing Then send(reply)
                    line_text.Clear()
                Else
                    line_text.Append(ChrW(b))
                End If
            Catch ex As Exception
                Console.Error.WriteLine("sim: " & line_text.ToString & ": " & ex.Message)
                line_text.Clear()
            End Try
        Loop
    End Sub

    Sub load_defaults(number As String)
        Dim nir = electronics = "bim" OrElse (electronics <> "sdcm2" AndAlso number.StartsWith("24"))
        Dim six = number.Substring(number.Length - 6)
        Dim prefix = If(nir, "24", "67")
        Dim pixels = If(electronics = "sdcm4" OrElse electronics = "baskit", 512, 256)
        state("vers") = New Dictionary(Of String, String) From {
            {"bim", "BIM_NIRP_SC30 VERSION 2.12 090413"}, {"sdcm2", "SDCM2_VISvarP_SC30 VERSION 2.03 220113"},
            {"sdcm3", "SDCM3_SIM VERSION 0.26.0 080714 "}, {"sdcm4", "SDCM4_SIM VERSION 1.1a 150316 "}, {"baskit", "SDCM4_SIM VERSION 1.1a 150316 "}}(electronics)
        state("baud") = If(Not sdcm, "115", If(electronics = "sdcm3", "3000000", "115200"))
        state("spnum") = If(sdcm, prefix & six, six)
        state("sern") = If(Not sdcm, "2628", If(electronics = "sdcm3", "3041", "20400041"))
        state("pix") = pixels.ToString
        state("fit0") = If(nir, 1080.0, 320.0).ToString("0.000000e+00", inv)
        state("fit1") = (If(nir, 2.4, 3.0) * 256 / pixels).ToString("0.000000e+00", inv)
        For i = 2 To 4
            state("fit" & i) = "0.000000e+00"
        Next
        state("offs") = If(sdcm, "30", "37")
        state("adcv") = If(sdcm, "4", "1")
        state("adcr") = "16"
        state("gain") = If(sdcm, "2.0", "1.1")
        state("fast") = If(sdcm, "10", "50")
        state("sdel") = "0"
        state("pdag") = "0"
        state("adpw") = "0"
        Dim sensor = If(nir, "G9203", "S8377")
        state("sens") = If(sdcm, "*PARAmeter:SENSor 8 " & sensor & " (" & pixels & ")", "37:" & vbTab & sensor)
        If electronics = "bim" Then
            state("teccon") = "0" : state("teckp") = "10.000" : state("tecki") = "0.300" : state("tecref") = "20.0" : state("tempoffs") = "0.00"
        End If
        If sdcm Then state("pixbin") = "1" : state("ovsamp") = "1"
        If electronics = "sdcm4" OrElse electronics = "baskit" Then state("devnum") = If(electronics = "baskit", "317", "100")
        If nir Then
            state("comment") = "224NIR-SYSTEM*Factor:1.00*COL:5__ROW:0__" & prefix & six & "************_SIMULATED__********_NIR_P**" &
                "Sectio:00*NumberOfSubpixels:10_*minWavelength:1100*maxWavelength:1700*SC30_Staerke:0.5__SC30_Konvergenz:1.5_*" &
                "SC30_Fuss:3__SC30minWavelength:909_*SC30maxWavelength:1860*SpectrometerType:T*DEFPIXEL:0;0;0;0;0;"
        Else
            state("comment") = "UV/VIS-SYSTEM*Factor:0.65*COL:1__ROW:0__" & prefix & six & ";4_***_***SIMULATED__********SDCM_VIS16*" &
                "Sectio:00*NumberOfSubpixels:10_*minWavelength:350_*maxWavelength:1050*SC30_Staerke:0.08_SC30_Konvergenz:1.5_*" &
                "SC30_Fuss:3__SC30minWavelength:330_*SC30maxWavelength:1080*SpectrometerType:T*"
        End If
        state("comment") = state("comment").PadRight(1024, "*"c)
    End Sub

    ''' <summary>Reply bytes for one CR-terminated command, or Nothing where the device stays silent.</summary>
    Function handle(cmd As String) As Byte()
        Dim q = cmd.Trim
        If q = "" Then Return Nothing ' the second CR of setters that append their own
        If q = "*idn?" OrElse q = "*vers?" Then Return text(state("vers"))
        If q = "C" AndAlso Not sdcm Then Return text(state("comment"))
        If q.StartsWith("*meas:dark ") OrElse q.StartsWith("*meas:light ") Then Return measure(q)
        If q = "*meas:tempe" Then Return text(temperature() & " C")
        ' An empty comment stands for a device without a comment file: the catalogue leaves it out.
        If q = "*mmem:cat?" Then Return text(String.Join(" ", state.Keys.Where(Function(k) (k = "comment" AndAlso state(k) <> "") OrElse k.StartsWith("sc30_"))))
        If q.StartsWith("*mmem:data? ") Then
            Dim name = q.Substring(12).Trim
            Dim block = If(name = "comment", state("comment"), sc30_block(CInt(name.Substring(5)), 4096))
            Return text("#" & block.Length.ToString.Length & block.Length & block)
        End If
        If q.StartsWith("*mmem:data ") Then ' then "#", the digit count, the length and the data, no CR
            If next_byte(2000) <> AscW("#") Then Return Nothing
            Dim length = CInt(Encoding.ASCII.GetString(take(next_byte(2000) - AscW("0"))))
            send({6}) ' the header is taken; the program waits for a byte before it sends the data
            keep_block(q.Substring(11).Trim, clean(take(length)))
            Return {6}
        End If
        If q.StartsWith("*rdusr2") Then ' "*rdusr2 <block> <block>" (BIM leaves out the first space)
            Dim block = Encoding.ASCII.GetBytes(sc30_block(CInt(q.Substring(7).Trim.Split(" "c)(0)), 1024))
            Dim sum = block.Sum(Function(x) CInt(x)) And 65535
            Return block.Concat({CByte(sum And 255), CByte(sum >> 8)}).ToArray
        End If
        If q.StartsWith("*wrusr2 ") Then ' then 1024 bytes and their 16-bit sum, low byte first, no CR
            Dim data = take(1026)
            Dim sum = data.Take(1024).Sum(Function(x) CInt(x)) And 65535
            If sum <> data(1024) + 256 * data(1025) Then Return {21}
            keep_block("sc30_" & CInt(q.Substring(8)), clean(data.Take(1024).ToArray))
            Return {6}
        End If
        If q = "*para:save" Then
            stored = New Dictionary(Of String, String)(state)
            write_state_file()
            Return {6}
        End If
        ' BASkit lamp switching: the program reads no reply to these.
        If q.StartsWith("*contr:GPIO 7 ") Then gpio7 = q.Substring(14).Trim
        If q.StartsWith("*contr:") OrElse q.StartsWith("*para:GPIO") OrElse q.StartsWith("*para:LAMPP") Then Return Nothing
        If q.StartsWith("*para:") AndAlso q.EndsWith("?") Then
            Dim key = q.Substring(6, q.Length - 7).ToLowerInvariant
            If key = "pixel" Then key = "pix"
            Dim value As String = Nothing
            If key = "tectemp" Then value = temperature() Else state.TryGetValue(key, value)
            If value Is Nothing Then Return Nothing
            If Not sdcm Then
                Dim sample = If(samples.ContainsKey(key), samples(key), key & ":" & vbTab)
                Dim tab = sample.IndexOf(vbTab)
                Return text(sample.Substring(0, tab + 1) & value.PadLeft(sample.Length - tab - 1))
            End If
            Dim unit = If(units.ContainsKey(key), units(key), "")
            If key = "pdag" Then unit = If(value = "1", "(high)", "(low)")
            Return text(value & " " & unit)
        End If
        If q.StartsWith("*para:") AndAlso q.Contains(" ") Then
            state(q.Substring(6, q.IndexOf(" "c) - 6).ToLowerInvariant) = q.Substring(q.IndexOf(" "c) + 1).Trim
            Return {6}
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' "*meas:dark|light &lt;ms&gt; &lt;averages&gt; 1": a header (4 bytes on SDCM4, else 2), one
    ''' little-endian UInt16 per pixel and, on BIM and SDCM2, two trailing bytes (hour and minute). Dark is an offset growing with the integration time plus noise
    ''' shrinking with the averages; light adds a 3000 K lamp over the wavelength fit (the blue LED
    ''' while a BASkit's GPIO 7 is high).
    ''' </summary>
    Function measure(q As String) As Byte()
        Dim p = q.Split(" "c)
        Dim tint As Double = 1, aver As Integer = 1
        Double.TryParse(p(1).Replace(","c, "."c), NumberStyles.Float, inv, tint)
        Integer.TryParse(p(2), aver)
        aver = Math.Max(aver, 1)
        Dim fit = Enumerable.Range(0, 5).Select(Function(i) Double.Parse(state("fit" & i), NumberStyles.Float, inv)).ToArray
        Dim pixels = CInt(state("pix"))
        Dim header = If(electronics = "sdcm4" OrElse electronics = "baskit", 4, 2)
        Dim trailer = If(sdcm, 0, 2)
        Dim reply(header + 2 * pixels + trailer - 1) As Byte
        For px = 0 To pixels - 1
            Dim counts = 800 + 0.5 * tint + gauss() * 6 / Math.Sqrt(aver)
            If q.StartsWith("*meas:light") Then
                Dim nm = fit(0) + fit(1) * px + fit(2) * px ^ 2 + fit(3) * px ^ 3 + fit(4) * px ^ 4
                counts += 1500 * tint * lamp(nm)
            End If
            Dim v = CInt(Math.Max(0, Math.Min(65535, counts)))
            reply(header + 2 * px) = CByte(v And 255)
            reply(header + 2 * px + 1) = CByte(v >> 8)
        Next
        If trailer > 0 Then reply(reply.Length - 2) = CByte(Now.Hour) : reply(reply.Length - 1) = CByte(Now.Minute)
        Return reply
    End Function

    Function lamp(nm As Double) As Double
        If electronics = "baskit" AndAlso gpio7 = "1" Then Return Math.Exp(-((nm - 450) / 15) ^ 2)
        If nm <= 0 Then Return 0
        Dim planck = Function(l As Double) 1 / (l ^ 5 * (Math.Exp(14388000.0 / (l * 3000)) - 1)) ' hc/k in nm K
        Return planck(nm) / planck(966) ' 966 nm is the peak at 3000 K
    End Function

    Function temperature() As String
        Dim t = 24.5
        If state.ContainsKey("teccon") AndAlso state("teccon") = "2" Then Double.TryParse(state("tecref"), NumberStyles.Float, inv, t)
        Return (t + gauss() * 0.05).ToString("0.00", inv)
    End Function

    ''' <summary>Stored SC30 block, or an unwritten one: block 0 a 2 x 2 unit matrix, then '*' fill.</summary>
    Function sc30_block(n As Integer, size As Integer) As String
        Dim s As String = Nothing
        If Not state.TryGetValue("sc30_" & n, s) Then s = If(n = 0, "1;0;C;0;1;C;", "")
        Return s.PadRight(size, "*"c)
    End Function

    Sub keep_block(key As String, value As String)
        state(key) = value
        stored(key) = value
        write_state_file()
    End Sub

    Sub write_state_file()
        File.WriteAllLines(state_file, stored.Where(Function(kv) Not defaults.ContainsKey(kv.Key) OrElse defaults(kv.Key) <> kv.Value).Select(Function(kv) kv.Key & "=" & kv.Value))
    End Sub

    Function gauss() As Double
        Return Math.Sqrt(-2 * Math.Log(1 - rnd.NextDouble())) * Math.Cos(2 * Math.PI * rnd.NextDouble())
    End Function

    Function text(s As String) As Byte()
        Return Encoding.ASCII.GetBytes(s & vbCr)
    End Function

    Function clean(data As Byte()) As String
        Return Encoding.ASCII.GetString(data).Replace(vbCr, "").Replace(vbLf, "")
    End Function

    Function next_byte(timeout_ms As Integer) As Integer
        Dim b As Integer
        If incoming.TryTake(b, timeout_ms) Then Return b
        Return -1
    End Function

    Function take(n As Integer) As Byte()
        Dim data(n - 1) As Byte
        For i = 0 To n - 1
            Dim b = next_byte(2000)
            If b < 0 Then Throw New TimeoutException("data stopped after " & i & " of " & n & " bytes")
            data(i) = CByte(b)
        Next
        Return data
    End Function

    Sub send(reply As Byte())
        port_out.Write(reply, 0, reply.Length)
        port_out.Flush()
    End Sub
End Module
