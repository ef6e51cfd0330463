' Safe controller stand-in: a plain replacement for the multi-safe controller device, which is not
' to be had here. It speaks ../shared/protocol.md on a serial port (its end of a socat pty pair)
' and answers every command from its own state (Controller.vb), which starts at factory state on
' every run and lives in memory only.
' Usage: mono SafeController.exe PORT
Imports System.IO.Ports
Imports System.Security.Cryptography

Module Program
    Private ReadOnly DES_KEY As Byte() = {&H57, &HA3, &H1D, &H6B, &HC8, &H34, &HF2, &H8E}
    Private ReadOnly DES_IV As Byte() = New Byte(7) {}

    Sub Main(ByVal args() As String)
        Dim port As New SerialPort(args(0), 115200, Parity.None, 8, StopBits.One)
        port.Open()
        Dim controller As New Controller()
        Dim clock As New Threading.Thread(Sub()
                                              Do
                                                  Threading.Thread.Sleep(1000)
                                                  controller.Tick()
                                              Loop
                                          End Sub)
        clock.IsBackground = True
        clock.Start()
        Console.WriteLine("Safe controller stand-in on " & args(0))
        Do
            Dim request As Byte() = ReadFrame(port)
            If request Is Nothing Then Continue Do
            ' request: S Ph Pl C p1 p0 data...
            Dim pointer As Integer = request(1) * 256 + request(2)
            Dim reply As Byte() = controller.Execute(request(3), pointer, request(5), request, 6)
            Dim frame As Byte() = MakeFrame(request(1), request(2), reply)
            port.Write(frame, 0, frame.Length)
        Loop
    End Sub

    ''' <summary>Waits for AA E0 L D, reads the rest and returns the decrypted part, or Nothing on a bad CRC.</summary>
    Private Function ReadFrame(ByVal port As SerialPort) As Byte()
        Do Until port.ReadByte() = &HAA AndAlso port.ReadByte() = &HE0
        Loop
        Dim len As Integer = port.ReadByte()
        Dim device As Integer = port.ReadByte()
        Dim enc(If(len = &HFF, 264, len - 1) - 1) As Byte
        For i As Integer = 0 To enc.Length - 1
            enc(i) = CByte(port.ReadByte())
        Next
        Dim crc As Integer = Crc16(Crc16(Crc16(0, {CByte(len)}), {CByte(device)}), enc)
        Dim lo As Integer = port.ReadByte()
        Dim hi As Integer = port.ReadByte()
        port.ReadByte() ' the closing 00
        If crc <> lo + hi * 256 Then Return Nothing
        Return Des(enc, False)
    End Function

    ''' <summary>AA E0 L enc(D S Ph Pl C 0 0 payload padding) CRClo CRChi 00, every later AA doubled.</summary>
    Private Function MakeFrame(ByVal ph As Byte, ByVal pl As Byte, ByVal reply As Byte()) As Byte()
        Dim plain As New List(Of Byte)({1, &HE0, ph, pl})
        plain.AddRange(reply)
        Do While plain.Count Mod 8 <> 0
            plain.Add(&HFF)
        Loop
        Dim body As New List(Of Byte)
        body.Add(CByte(If(plain.Count + 2 > 254, &HFF, plain.Count + 2)))
        body.AddRange(Des(plain.ToArray(), True))
        Dim crc As Integer = Crc16(0, body.ToArray())
        body.Add(CByte(crc And &HFF))
        body.Add(CByte(crc >> 8))
        Dim frame As New List(Of Byte)({&HAA, &HE0})
        For Each b As Byte In body
            frame.Add(b)
            If b = &HAA Then frame.Add(b)
        Next
        frame.Add(0)
        Return frame.ToArray()
    End Function

    Private Function Des(ByVal data As Byte(), ByVal encrypt As Boolean) As Byte()
        Using provider As New DESCryptoServiceProvider With {.Mode = CipherMode.CBC, .Padding = PaddingMode.None}
            Dim transform = If(encrypt, provider.CreateEncryptor(DES_KEY, DES_IV), provider.CreateDecryptor(DES_KEY, DES_IV))
            Return transform.TransformFinalBlock(data, 0, data.Length)
        End Using
    End Function

    ''' <summary>CRC-16 with the bit-reversed polynomial &amp;HA001, continued from crc.</summary>
    Function Crc16(ByVal crc As Integer, ByVal data As Byte()) As Integer
        For Each b As Byte In data
            crc = crc Xor b
            For i As Integer = 1 To 8
                crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Return crc
    End Function
End Module
