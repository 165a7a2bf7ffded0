Imports System.Windows.Forms

Public Module GeneralFunctions

    ''' <summary>
    ''' The wait keeps pumping window messages, so the screen stays live and event handlers can run
    ''' before it returns; a zero or negative delay returns at once.
    ''' </summary>
    Public Sub DelayMS(ByVal Delay As Integer)

        Dim [then] As DateTime = Now.AddMilliseconds(Delay)

        Do While Now < [then]
            Application.DoEvents()
        Loop

    End Sub

    Public Function IsDouble(ByVal myObj As Object, Optional ByVal minimum As Double = Double.MinValue, Optional ByVal maximum As Double = Double.MaxValue) As Boolean
        'Input a string to check if it can be interpreted as a double. It does not accept commas but does accept decimal points.
        'Format is [sign] digits [. digits ]; spaces are ignored
        Dim isok As Boolean = True
        Dim usedPoint As Boolean = False
        Try
            If myObj Is Nothing Then
                isok = False
            Else
                Dim myString As String = myObj.ToString
                myString = myString.Replace(" ", "")

                If myString <> "" Then
                    For I As Integer = 0 To myString.Length - 1

                        ' Each character must be a digit, a minus sign at index 0 only, or the
                        ' first decimal point; anything else returns False before any conversion.
                        If Char.IsDigit(myString.Chars(I)) Or (I = 0 And myString(0) = "-") Or (myString.Chars(I) = "." And usedPoint = False) Then
                            If myString.Chars(I) = "." Then
                                usedPoint = True
                            End If
                        Else
                            Return False
                        End If
                    Next
                    ' A string that passes the scan but is not a number, such as "-" alone, makes
                    ' CDbl throw, and the Catch turns that into False.
                    Dim myDouble As Double = CDbl(myString)

                    ' Both bounds are inclusive, e.g. "-12.5" with minimum 0 fails.
                    If myDouble < minimum Or myDouble > maximum Then
                        isok = False
                    End If
                Else
                    isok = False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return isok
    End Function

    Public Function IsInteger(ByRef myString As String, Optional ByVal minimum As Integer = Integer.MinValue, Optional ByVal maximum As Integer = Integer.MaxValue, Optional ByRef number As Integer = 0) As Boolean
        'Input a string to check if it can be interpreted as an integer. It does not accept commas or decimal points.
        'Format is [sign] digits
        'Note: an empty string returns false
        'An all whitespace string returns false
        Dim place As Integer
        Dim isok As Boolean = True
        Try
            If myString <> "" Then
                For place = 0 To myString.Length - 1

                    ' isok is reset for each character, and a non-digit is tolerated only when it
                    ' is a minus sign at index 0.
                    isok = Char.IsDigit(myString.Chars(place))
                    If isok = False Then
                        If Not (place = 0 And myString(0) = "-") Then
                            Return False
                        End If
                    End If

                Next
                ' The loop counter is reused to hold the parsed value; a value too large for
                ' Integer makes CInt throw, which returns False.
                place = CInt(myString)

                ' Both bounds are inclusive.
                If place < minimum Or place > maximum Then
                    isok = False
                End If
            Else
                isok = False
            End If
            If number <> Nothing Then
                number = place
            End If
        Catch ex As Exception
            Return False
        End Try
        Return isok
    End Function

    ''' <summary>
    ''' A value below min returns min, one above max returns max, and anything between comes back
    ''' unchanged.
    ''' </summary>
    Public Function EnforceLimits(ByVal input As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
        If input < min Then
            input = min
        ElseIf input > max Then
            input = max
        End If
        Return input
    End Function

    ''' <summary>
    ''' NaN fails both comparisons, so it comes back unchanged.
    ''' </summary>
    Public Function EnforceLimits(ByVal input As Double, ByVal min As Double, ByVal max As Double) As Double
        If input < min Then
            input = min
        ElseIf input > max Then
            input = max
        End If
        Return input
    End Function

End Module
