'日付管理：締日による締め月の範囲を求める
Public Class cls日付管理

    Public mint週開始 As Integer
    Public mint期首 As Integer
    Public mint締日 As Integer                  '1–27：その日で締める　0・月末超：暦月
    Public mintStartDate As Integer             'yyyyMMdd
    Public mintEndDate As Integer               'yyyyMMdd
    Public mintStart月日付 As Integer           '開始日を含む締め月の初日 yyyyMMdd
    Public mintEnd月日付 As Integer             '終了日を含む締め月の末日 yyyyMMdd

    Private mdtmStart As Date
    Private mdtmEnd As Date

    '開始・終了日（yyyyMMdd）を日付にする
    Public Function Fnc日付範囲取得() As Boolean
        ' Splits yyyyMMdd by integer division. For example, 20240315 \ 100 Mod 100 gives the
        ' month, 3.
        mdtmStart = DateSerial(mintStartDate \ 10000, mintStartDate \ 100 Mod 100, mintStartDate Mod 100)
        mdtmEnd = DateSerial(mintEndDate \ 10000, mintEndDate \ 100 Mod 100, mintEndDate Mod 100)
        Return True
    End Function

    '開始日・終了日を含む締め月の初日と末日
    Public Function Fnc年月範囲取得() As Boolean
        ' Takes the closing day of the period containing the start, steps back a month, finds that
        ' month's closing day, and adds one day. With 締日 20 and a start on the 25th, the result is
        ' the 21st of the same month.
        mintStart月日付 = CInt(Format(fnc締め日(fnc締め日(mdtmStart, 0).AddMonths(-1), 0).AddDays(1), "yyyyMMdd"))
        mintEnd月日付 = CInt(Format(fnc締め日(mdtmEnd, 0), "yyyyMMdd"))
        Return True
    End Function

    '日付を含む締め月の締め日（intMonth：その何か月後）
    Private Function fnc締め日(ByVal dtmDate As Date, ByVal intMonth As Integer) As Date
        Dim dtm月 As Date = DateSerial(dtmDate.Year, dtmDate.Month + intMonth, 1)
        Dim intDays As Integer = Date.DaysInMonth(dtm月.Year, dtm月.Month)
        ' A closing day from 1 up to one less than the month's length is used as is; anything else
        ' means the month's last day.
        Dim dtm締め As Date = dtm月.AddDays(If(mint締日 >= 1 And mint締日 < intDays, mint締日, intDays) - 1)
        ' A date after this month's closing day belongs to next month's period. Passing 1 stops
        ' the recursion after one step.
        If intMonth = 0 And dtmDate > dtm締め Then
            Return fnc締め日(dtmDate, 1)
        End If
        Return dtm締め
    End Function

End Class
