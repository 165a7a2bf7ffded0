Imports System.IO.Ports

''' <summary>
''' Cold-junction temperature is read from one of two places: a fast ADC channel of the InfinityDef,
''' or the PIC through the "ADCJC" literal command when CJCisonPic is set.
''' </summary>
Public Class CJCDef
    Structure Mydata
        Dim Temperature As Double
        Dim Counts As Integer
    End Structure
    Private Myinf As InfinityDef
    ''' <summary>
    ''' Starts at DateTime.MinValue, so the first GetTemperature call always reads the hardware.
    ''' </summary>
    Private LastUpdateTime As DateTime

    Public FastChannel As Integer
    Public CJCisonPic As Boolean
    ''' <summary>
    ''' The PIC path uses a linear calibration, temperature = (counts - PicCJCcountsatzero) /
    ''' PicCJCcountsPerDegC. Both values are filled in by CalibrateCJCcountsWhenOnPIC.
    ''' </summary>
    Public PicCJCcountsatzero As Double
    Public PicCJCcountsPerDegC As Double
    Public Inuse As Boolean


    Public Data As Mydata

    Sub New(ByRef Inf As InfinityDef, Optional ByVal CJCOnPic As Boolean = False)
        Myinf = Inf
        LastUpdateTime = DateTime.MinValue
        CJCisonPic = CJCOnPic
        Data.Temperature = 0
        Data.Counts = 0
    End Sub

    ''' <summary>
    ''' Returns the cached Data.Temperature unless readImmediately is set or at least one minute has
    ''' passed since the last hardware read. Test mode always returns 23 and never touches the
    ''' hardware.
    ''' </summary>
    Function GetTemperature(Optional ByVal readImmediately As Boolean = False) As Double
        Dim counts As Integer
        If InfinityTestModeClass.InTestMode Then
            Return 23
        End If
        If readImmediately Or Now >= LastUpdateTime.AddMinutes(1) Then
            If CJCisonPic = False Then
                counts = Myinf.GetFastADC(FastChannel)

                Data.Counts = counts
                ' ADC path: (counts - Offset) / Gain, using the channel's configuration. For
                ' example, 5300 counts with Offset 300 and Gain 200 gives 25.
                Data.Temperature = (counts - Myinf.Configuration.ADCData(FastChannel).Offset) / Myinf.Configuration.ADCData(FastChannel).Gain
                LastUpdateTime = Now()
            Else
                Dim cjcs As String = Myinf.SendLiteral("ADCJC")
                ' The PIC reply is parsed with CDbl, so a non-numeric reply throws here.
                ' Data.Counts is left unchanged on this path.
                Data.Temperature = (CDbl(cjcs) - PicCJCcountsatzero) / PicCJCcountsPerDegC
                LastUpdateTime = Now
            End If
        End If
        Return Data.Temperature
    End Function

    ''' <summary>
    ''' Always reads the ADC with no one-minute caching, and stores the raw counts in Data.Counts.
    ''' </summary>
    Function GetCounts() As Integer
        If InfinityTestModeClass.InTestMode Then
            Return -3000000
        End If
        Data.Counts = Myinf.GetFastADC(FastChannel)
        Return Data.Counts
    End Function

    Public Sub CalibrateCJCcountsWhenOnPIC(ByVal temp As Double, ByVal vMperDegC As Double)
        If InfinityTestModeClass.InTestMode Then
            Exit Sub
        End If
        ' Converts mV/°C to counts/°C at 1024 counts per 5000 mV. For example, 10 mV/°C becomes
        ' 2.048 counts/°C.
        PicCJCcountsPerDegC = vMperDegC * 1024.0 / 5000.0 'convert to counts 
        Dim i As Integer
        Dim avg As Integer = 0
        ' Sums 16 PIC readings. Each reply goes through CInt, so fractional replies are rounded
        ' and non-numeric ones throw.
        For i = 0 To 15
            avg = avg + CInt(Myinf.SendLiteral("ADCJC"))

        Next
        ' avg / 16 is floating division, so fractional counts survive. Example: a sum of 8192
        ' gives 512 counts, which is 2500 mV. At 25 °C and 10 mV/°C that drops to 2250 mV, which
        ' is 460.8 counts at zero.
        PicCJCcountsatzero = avg / 16 'in counts

        'convert from counts to milli v
        PicCJCcountsatzero = PicCJCcountsatzero * 5000.0 / 1024.0
        'now drop by offset
        PicCJCcountsatzero = PicCJCcountsatzero - temp * vMperDegC
        'now back tocounts
        PicCJCcountsatzero = PicCJCcountsatzero * 1024.0 / 5000.0 ' in counts
        ' Stores both calibration values in the device.
        WriteCJCPICData()
    End Sub

    ''' <summary>
    ''' Builds a 16-character block: characters 0-7 hold the zero-counts text and 8-15 hold the
    ''' counts/°C text. Each half is cut to 8 characters, or padded out. It is sent as data block
    ''' 26.
    ''' </summary>
    Private Sub WriteCJCPICData()
        Dim MyData(15) As Char

        Dim MyString As String = PicCJCcountsatzero.ToString()
        Dim DecimalFlag As Boolean = False
        Dim i As Integer
        ' A text of 8 or more characters is truncated, for example "460.80001" becomes "460.8000".
        ' Shorter text is padded with zeros, for example "460.8" becomes "460.8000".
        If MyString.Length >= 8 Then 'clipped digits
            For i = 0 To 7
                MyData(i) = MyString.Chars(i)
            Next

        Else
            For i = 0 To MyString.Length - 1
                MyData(i) = MyString.Chars(i)
                If MyString.Chars(i) = "." Then
                    DecimalFlag = True
                End If
            Next
            If DecimalFlag = False Then
                ' The loop leaves i equal to the string length, so a missing decimal point is
                ' added right after the last digit, for example "512" becomes "512.0000".
                MyData(i) = "."
                i = i + 1
            End If
            For j As Integer = i To 7
                MyData(j) = "0"
            Next


        End If
        'now do cjcdvig

        MyString = PicCJCcountsPerDegC.ToString()
        DecimalFlag = False
        If MyString.Length >= 8 Then 'clipped digits
            For i = 8 To 15
                MyData(i) = MyString.Chars(i - 8)
            Next

        Else
            For i = 8 To (8 + MyString.Length) - 1
                MyData(i) = MyString.Chars(i - 8)
                If MyString.Chars(i - 8) = "." Then
                    DecimalFlag = True
                End If
            Next
            If DecimalFlag = False Then
                ' Here the loop leaves i at 8 + length, so the added point and the zero padding
                ' stay inside the second half.
                MyData(i) = "."
                i = i + 1
            End If
            For j As Integer = i To 15
                MyData(j) = "0"
            Next


        End If
        'now write data block
        Myinf.WriteDataBlock(MyData, 26)
    End Sub
End Class
