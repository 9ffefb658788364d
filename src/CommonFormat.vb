''' <summary>
''' Converts between the integer date forms used by the program (yyyymmdd, yyyymm, HHmmss) and Date
''' values or display strings, and adds number parsing and a kana reading helper. The string
''' formatters check the value with IsDate and return an empty string for bad input. CNGDate, and
''' the week and day formatters built on it, throw on an invalid value, so DateFormatCK can be
''' called first. The Shared members need no instance, and CngKana drives Excel through COM interop
''' to get readings.
''' </summary>
Public Class CommonFormat

    Protected myDateLong As Long
    Protected myDateDate As Date
    Protected myDateString As String

    ''' <summary>
    ''' 紐付日付
    ''' </summary>
    Public Overloads Property DateLong() As Long
        Set(ByVal Value As Long)
            myDateLong = Value
        End Set
        Get
            Return myDateLong
        End Get
    End Property


    ''' <summary>
    ''' 画面表示日付の変換(YYYY/MM/DD)
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>変換後表示日付</returns>
    Public Function DateFormat(ByVal DateLong As Long) As String

        Dim wstrDate As String

        ' Implicit Long-to-String conversion; the digits are read as yyyymmdd by position, so 123
        ' becomes "123//", which IsDate rejects, and the result is an empty string.
        wstrDate = DateLong

        If IsDate(Mid(wstrDate, 1, 4) & "/" & Mid(wstrDate, 5, 2) & "/" & Mid(wstrDate, 7, 2)) = True Then
            DateFormat = Mid(wstrDate, 1, 4) & "/" & Mid(wstrDate, 5, 2) & "/" & Mid(wstrDate, 7, 2)
        Else
            DateFormat = ""
        End If
    End Function

    ''' <summary>
    ''' 画面表示日付の変換(YYYY/MM)
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>変換後表示日付</returns>
    Public Function DateFormatYM(ByVal DateLong As Long) As String

        Dim wstrDate As String

        wstrDate = DateLong

        ' Only the first six digits are checked, so an eight-digit yyyymmdd value gives the same
        ' year/month as its yyyymm form.
        If IsDate(Mid(wstrDate, 1, 4) & "/" & Mid(wstrDate, 5, 2)) = True Then
            DateFormatYM = Mid(wstrDate, 1, 4) & "/" & Mid(wstrDate, 5, 2)
        Else
            DateFormatYM = ""
        End If
    End Function

    ''' <summary>
    ''' 画面表示日付の変換(yyyy/MM/dd)
    ''' </summary>
    ''' <returns>変換後表示日付</returns>
    Public Function DateFormatDate(ByVal dtDate As Date) As String

        Dim wdtmDate As Date = dtDate
        ' Takes a Date directly, so unlike the Long-based formatters no validation is needed.
        Return Format(wdtmDate, "yyyy/MM/dd")

    End Function


    ''' <summary>
    ''' 画面表示日付の変換(yyyy/MM/dd (dddd))
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>変換後表示日付</returns>
    Public Function DateFormatAddWeek(ByVal DateLong As Long) As String

        Dim wdtmDate As Date = CNGDate(DateLong)
        ' CNGDate throws for an invalid value; dddd gives the full weekday name in the current
        ' culture.
        DateFormatAddWeek = Format(wdtmDate, "yyyy/MM/dd (dddd)")

    End Function

    ''' <summary>
    ''' 画面表示日付の変換(yyyy/MM/dd (ddd))
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>変換後表示日付</returns>
    Public Function DateFormatAddWeekS(ByVal DateLong As Long) As String

        Dim wdtmDate As Date = CNGDate(DateLong)
        ' ddd gives the abbreviated weekday name in the current culture; an invalid value throws
        ' through CNGDate.
        DateFormatAddWeekS = Format(wdtmDate, "yyyy/MM/dd (ddd)")

    End Function

    ''' <summary>
    ''' 画面表示日付の変換(dd)
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>変換後表示日付</returns>
    Public Function DateFormatDay(ByVal DateLong As Long) As String

        Dim wdtmDate As Date = CNGDate(DateLong)
        ' Two-digit day with a leading zero; an invalid value throws through CNGDate.
        DateFormatDay = Format(wdtmDate, "dd")

    End Function

    '******************************************************************************
    ' 日付から時刻要素のみ抽出
    '******************************************************************************
    Public Function DateFormatTimeHM(ByVal DateDate As Date) As String

        ' HH is the 24-hour clock, e.g. 13:05, and ":" is the culture's time separator.
        DateFormatTimeHM = DateDate.ToString("HH:mm")

    End Function


    ''' <summary>
    ''' 日付形式チェック
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>有効/無効 (True/False)</returns>
    Public Function DateFormatCK(ByVal DateLong As Long) As Boolean

        Dim wstrDate As String

        wstrDate = DateLong
        ' Same check as DateFormat, but it returns a Boolean so callers can guard CNGDate with it.
        If IsDate(Mid(wstrDate, 1, 4) & "/" & Mid(wstrDate, 5, 2) & "/" & Mid(wstrDate, 7, 2)) = True Then
            DateFormatCK = True
        Else
            DateFormatCK = False
        End If

    End Function

    ''' <summary>
    ''' 紐付日付の変換
    ''' </summary>
    ''' <param name="DateLong">変換元日付(紐付)</param>
    ''' <returns>日付型</returns>
    Public Function CNGDate(ByVal DateLong As Long) As Date

        Dim wstrDate As String

        wstrDate = DateLong
        ' CDate throws InvalidCastException if the rebuilt text is not a valid date; CNGLong turns
        ' a Date back into this form.
        CNGDate = CDate(Mid(wstrDate, 1, 4) & "/" & Mid(wstrDate, 5, 2) & "/" & Mid(wstrDate, 7, 2))

    End Function

    '******************************************************************************
    ' datetime→文字列変換(年+月+日+時+分+秒+ミリ秒)
    '******************************************************************************
    Public Function CNGStringDateTime(ByVal DateDate As Date) As String

        ' Seven fractional digits give 100-nanosecond precision, producing a fixed 21-character
        ' string that sorts in time order.
        CNGStringDateTime = DateDate.ToString("yyyyMMddHHmmssfffffff")

    End Function

    '******************************************************************************
    ' 日付⇒年月日の紐付の変換
    '******************************************************************************
    Public Function CNGLong(ByVal DateDate As Date) As Long

        CNGLong = CLng(DateDate.ToString("yyyyMMdd"))

    End Function

    '******************************************************************************
    ' 日付⇒年月の紐付の変換
    '******************************************************************************
    Public Function CNGLongYM(ByVal DateDate As Date) As Long

        CNGLongYM = CLng(DateDate.ToString("yyyyMM"))

    End Function


    '******************************************************************************
    ' 日付⇒時間の紐付の変換
    '******************************************************************************
    Public Function CNGLongTime(ByVal DateDate As Date) As Long

        ' Leading zeros are lost in the Long, so 09:05:07 becomes 90507.
        CNGLongTime = CLng(DateDate.ToString("HHmmss"))

    End Function

    '******************************************************************************
    ' 指定された日付の属する月1日の日付を取得
    '******************************************************************************
    Public Function GetFirstDate(ByVal DateDate As Date) As Date

        Dim wdtmDate As Date

        wdtmDate = DateSerial(Year(DateDate), Month(DateDate), 1)
        GetFirstDate = wdtmDate

    End Function

    '******************************************************************************
    ' 対象月1日の日付を取得
    '******************************************************************************
    Public Function GetFirstDate(ByVal lngYM As Long) As Date

        Dim wdtmDate As Date
        Dim wstrDate As String

        wstrDate = lngYM
        ' Mid returns strings that are converted to Integer for DateSerial; only the first six
        ' digits are used, so a yyyymmdd value also works.
        wdtmDate = DateSerial(Mid(wstrDate, 1, 4), Mid(wstrDate, 5, 2), 1)
        GetFirstDate = wdtmDate

    End Function

    '******************************************************************************
    ' 指定された日付の属する月の最終日の日付を取得
    '******************************************************************************
    Public Function GetLastDate(ByVal DateDate As Date) As Date

        Dim wdtmDate As Date
        Dim wdblDate As Double

        wdtmDate = DateSerial(Year(DateDate), Month(DateDate), 1)
        wdtmDate = DateAdd(DateInterval.Month, 1, wdtmDate)
        wdblDate = -1
        ' Going to the first of the next month and back one day yields the last day, handling 28-,
        ' 29-, 30- and 31-day months without a table.
        wdtmDate = DateAdd(DateInterval.Day, wdblDate, wdtmDate)
        GetLastDate = wdtmDate

    End Function

    ''' <summary>
    ''' 数量の変換チェック
    ''' </summary>
    ''' <param name="strSuryo">数量文字列</param>
    ''' <returns>数量(変換不可時は-1)</returns>
    Public Shared Function ConvertNumber(ByVal strSuryo As String) As Integer

        ConvertNumber = 0
        ' TryParse writes straight into the return value; Integer parsing rejects decimals and
        ' group separators, so "1.5" gives -1 and "12" gives 12.
        If Integer.TryParse(strSuryo, ConvertNumber) = False Then
            ConvertNumber = -1
        End If

    End Function


    ''' <summary>
    ''' 変換文字列の3桁区切りカンマ
    ''' </summary>
    ''' <param name="val">数量文字列</param>
    ''' <returns>数値(変換不可時は0)</returns>
    Public Shared Function NumberFormat(ByVal val As String) As Decimal

        Dim d As Decimal
        Dim ret As Decimal = CDec(Decimal.TryParse(val, d))

        ' Unparsable input leaves d at 0. The "#,0" format rounds to a whole number and CDec
        ' parses the grouped text back, so "1234.5" returns 1235; the commas do not survive in the
        ' Decimal.
        Return CDec(d.ToString("#,0"))

    End Function

    ''' <summary>
    ''' 全てカタカナにする
    ''' </summary>
    ''' <param name="val">変換元文字列</param>
    ''' <returns>半角カタカナの読み(空の場合は空文字)</returns>
    Public Shared Function CngKana(ByVal val As String) As String

        '++2023/10/4
        Dim Cmn As New Common
        '--2023/10/4
        Dim ret As String = String.Empty

        ' Starts an Excel instance through COM interop to use its GetPhonetic reading function, so
        ' Excel must be installed.
        Dim app As New Microsoft.Office.Interop.Excel.Application

        If Not String.IsNullOrWhiteSpace(Cmn.FncConvEmpty(val)) Then
            ' GetPhonetic returns the reading, which StrConv turns into half-width katakana; when
            ' Cmn.FncConvEmpty(val) is null, empty or whitespace the call is skipped and an empty
            ' string is returned.
            ret = StrConv(app.GetPhonetic(val).ToString(), VbStrConv.Katakana Or VbStrConv.Narrow) '半角カナ変換
        End If

        Return ret

    End Function

End Class
