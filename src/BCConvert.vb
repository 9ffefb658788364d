''' <summary>
''' Builds strings of characters to be drawn in a barcode font: Code 39 gets asterisk delimiters,
''' and each JAN-13 digit is mapped to a letter or digit chosen by its position and a parity
''' pattern. CnvJAN13 drives the JAN path. It uses getStartCD for the leading digit, getLeftCD with
''' getParity for digits 2–7, and getRightCD for digits 8–12. getChkDigit recomputes the final digit
''' rather than reading the supplied one.
''' </summary>
Public Class BCConvert
    ''' <summary>
    ''' "K" goes between the left and right halves and "Z" goes last; "O" is matched against
    ''' getParity's pattern letters.
    ''' </summary>
    Private Const strCenterCD As String = "K"
    Private Const strEndCD As String = "Z"
    Private Const strEvecCD As String = "E"
    Private Const strOddCD As String = "O"

    ''' <summary>
    ''' Nothing gives "", an empty string gives "**", and "AB1" gives "*AB1*"; characters are not
    ''' checked.
    ''' </summary>
    Public Function CnvCode39(strCode As String) As String
        If strCode Is Nothing Then
            CnvCode39 = ""
        Else
            CnvCode39 = "*" & strCode & "*"
        End If

    End Function

    ''' <summary>
    ''' A valid 13-digit input yields 15 characters: start, six left symbols, "K", five right
    ''' symbols, the check symbol, then "Z".
    ''' </summary>
    Public Function CnvJAN13(strCode As String) As String
        Dim intFirstCD As Integer
        Dim i As Integer
        Dim strStartCD As String
        Dim strLeftCd As String
        Dim strRightCd As String
        Dim strChkCd As String

        i = 1
        strStartCd = ""
        strLeftCd = ""
        strRightCd = ""
        strChkCd = ""

        ' Len of Nothing is 0, so a null code also returns "".
        If Len(strCode) <> 13 Then
            CnvJAN13 = ""
            Exit Function
        End If

        ' Stops at 12, so the thirteenth input character is never read.
        Do While i < 13
            Select Case i
                Case 1
                    ' The first digit has no symbol of its own; it only selects the start
                    ' character and the left-half parity pattern, so CInt throws if it is not a
                    ' digit.
                    intFirstCD = CInt(Mid(strCode, 1, 1))
                    strStartCd = getStartCD(intFirstCD)
                Case 2 To 7
                    strLeftCd = strLeftCd & getLeftCD(Mid(strCode, i, 1), intFirstCD, i)
                Case 8 To 12
                    strRightCd = strRightCd & getRightCD(Mid(strCode, i, 1))
            End Select
            i = i + 1
        Loop
        ' The supplied check digit is replaced by the computed one, so a wrong final digit is
        ' silently corrected.
        strChkCd = CStr(getChkDigit(strCode))
        strChkCd = getRightCD(strChkCd)

        CnvJAN13 = strStartCd & strLeftCd & strCenterCD & _
                strRightCd & strChkCd & strEndCD

    End Function

    Private Function getStartCD(intFirstCD As Integer) As String
        Dim strStartCD As String

        strStartCD = ""
        Select Case intFirstCD
            Case 0
                strStartCD = "a"
            Case 1
                strStartCD = "b"
            Case 2
                strStartCD = "c"
            Case 3
                strStartCD = "d"
            Case 4
                strStartCD = "e"
            Case 5
                strStartCD = "f"
            Case 6
                strStartCD = "g"
            Case 7
                strStartCD = "h"
            Case 8
                strStartCD = "i"
            Case 9
                strStartCD = "j"
        End Select

        getStartCD = strStartCD

    End Function

    ''' <summary>
    ''' Each digit has an odd-parity form (itself) and an even-parity form (a capital letter). For
    ''' first digit 4 the pattern is "OEOOEE"; digit 5 at position 3 reads "E" and becomes "F".
    ''' </summary>
    Private Function getLeftCD(strLeftCd As String, intFirstCD As Integer, cnt As Integer) As String

        getLeftCD = ""

        Select Case strLeftCd
            Case 0
                getLeftCD = "0A"
            Case 1
                getLeftCD = "1B"
            Case 2
                getLeftCD = "2C"
            Case 3
                getLeftCD = "3D"
            Case 4
                getLeftCD = "4E"
            Case 5
                getLeftCD = "5F"
            Case 6
                getLeftCD = "6G"
            Case 7
                getLeftCD = "7H"
            Case 8
                getLeftCD = "8I"
            Case 9
                getLeftCD = "9J"
        End Select

        If getParity(intFirstCD, cnt) = strOddCD Then
            getLeftCD = Mid(getLeftCD, 1, 1)
        Else
            getLeftCD = Mid(getLeftCD, 2, 1)
        End If

    End Function

    ''' <summary>
    ''' Maps 0–9 to "L"–"U" for digits 8–12 and the check digit; anything else yields "".
    ''' </summary>
    Private Function getRightCD(strRightCd As String) As String
        getRightCD = ""

        Select Case strRightCd
            Case 0
                getRightCD = "L"
            Case 1
                getRightCD = "M"
            Case 2
                getRightCD = "N"
            Case 3
                getRightCD = "O"
            Case 4
                getRightCD = "P"
            Case 5
                getRightCD = "Q"
            Case 6
                getRightCD = "R"
            Case 7
                getRightCD = "S"
            Case 8
                getRightCD = "T"
            Case 9
                getRightCD = "U"
        End Select

    End Function

    ''' <summary>
    ''' Returns one letter of the ten-entry pattern table for the first digit, "O" or "E".
    ''' </summary>
    Private Function getParity(intFirstCD As Integer, cnt As Integer) As String
        Dim strParity As String

        strParity = ""

        Select Case intFirstCD
            Case 0
                strParity = "OOOOOO"
            Case 1
                strParity = "OOEOEE"
            Case 2
                strParity = "OOEEOE"
            Case 3
                strParity = "OOEEEO"
            Case 4
                strParity = "OEOOEE"
            Case 5
                strParity = "OEEOOE"
            Case 6
                strParity = "OEEEOO"
            Case 7
                strParity = "OEOEOE"
            Case 8
                strParity = "OEOEEO"
            Case 9
                strParity = "OEEOEO"
        End Select

        ' Subtracting one turns positions 2–7 into pattern indexes 1–6.
        getParity = Mid(strParity, cnt - 1, 1)
    End Function

    ''' <summary>
    ''' For 490123456789, even positions sum to 34, times 3 is 102; odd positions add 24 for 126.
    ''' 126 Mod 10 is 6, and 10 - 6 gives check digit 4.
    ''' </summary>
    Private Function getChkDigit(strChkCode As String) As Integer
        Dim i As Integer
        Dim intEvenSum As Integer
        Dim intOddSum As Integer
        Dim intChkDigit As Integer

        i = 12
        intChkDigit = 0

        ' Only the first twelve digits are summed, so a supplied thirteenth digit cannot affect
        ' the result.
        strChkCode = Mid(strChkCode, 1, 12)

        Do While i > 0
            If i Mod 2 = 0 Then
                intEvenSum = intEvenSum + CDbl(Mid(strChkCode, i, 1))
            Else
                intOddSum = intOddSum + CDbl(Mid(strChkCode, i, 1))
            End If
            i = i - 1
        Loop

        intEvenSum = intEvenSum * 3
        Dim sumSUM = intEvenSum + intOddSum
        ' Mod binds tighter than subtraction, so this is 10 - (sum Mod 10). That gives 10 when the
        ' sum ends in 0, which the next step turns into 0.
        intChkDigit = 10 - sumSUM Mod 10
        If intChkDigit Mod 10 = 0 Then
            intChkDigit = 0
        End If

        getChkDigit = intChkDigit
    End Function
End Class
