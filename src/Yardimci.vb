Module Yardimci

    ''' <summary>
    ''' Shared data access object, taken from Datalayer.GetInstance when the module is first used.
    ''' </summary>
    Public Database As Datalayer = Datalayer.GetInstance
    Private ReadOnly Sayilar As New List(Of String) From {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "."}

    ''' <summary>
    ''' Must be set before BolgeselSayi is called, because a Nothing value makes the Trim call
    ''' throw.
    ''' </summary>
    Public DecimalSeparator As String

    ''' <summary>
    ''' Rewrites a number string so that "." is the only decimal mark and no grouping marks remain.
    ''' With separator ",", "1.234,5" becomes "1234.5". With ".", "1,234.5" becomes "1234.5". Any
    ''' other separator returns the input unchanged.
    ''' </summary>
    Public Function BolgeselSayi(gelenSayi As String) As String
        If DecimalSeparator.Trim() = "." Then
            gelenSayi = gelenSayi.Replace(",", "")
        ElseIf DecimalSeparator.Trim() = "," Then
            gelenSayi = gelenSayi.Replace(".", "").Replace(",", ".")
        End If
        Return gelenSayi
    End Function

    Public SIPARIS_YAZDIR As Integer = 0
    Public FIS_YAZDIR As Integer = 0

    ''' <summary>
    ''' Numbers 0 and 1 map to False and True, and "true" or "false" in any case map likewise.
    ''' Anything else, including 2 or Nothing, gives defaultDeger. A number outside the Integer
    ''' range makes CInt throw.
    ''' </summary>
    Public Function CBool_(gelen As Object, Optional defaultDeger As Boolean = False) As Boolean
        If Not IsNothing(gelen) Then
            If IsNumeric(gelen) AndAlso (CInt(gelen) = 0 Or CInt(gelen) = 1) Then
                Return CBool(gelen)
            ElseIf UCase(gelen.ToString) = UCase("False") Then
                Return False
            ElseIf UCase(gelen.ToString) = UCase("True") Then
                Return True
            Else
                Return defaultDeger
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Two-digit day, month and year with no separators.
    ''' </summary>
    Public Function tarih_cevir_Kasa(trh As DateTime) As String
        Return Format(trh, "ddMMyy")
    End Function


    ''' <summary>
    ''' Replaces every comma, so "1.234,5" becomes "1.234.5". It only fits strings without grouping
    ''' marks.
    ''' </summary>
    Function VirgulToNokta(gelen As String) As String
        Return gelen.Replace(",", ".").Trim
    End Function

    ''' <summary>
    ''' Expects yyyyMMdd and rebuilds it as dd.MM.yyyy. The implicit conversion to Date then parses
    ''' that text with the current culture.
    ''' </summary>
    Function TariheCevir(gelenTarih As String) As Date
        Return Mid(gelenTarih, 7, 2) & "." & Mid(gelenTarih, 5, 2) & "." & Mid(gelenTarih, 1, 4)
    End Function
    Function TarihiCevir(gelenTarih As String) As String
        If Err.Number = 450 Then
            gelenTarih = DateTime.Now.Date.ToString
        End If
        ' A value that is only two dots once spaces are removed counts as today.
        If Replace(gelenTarih, " ", "") = ".." Then
            gelenTarih = DateTime.Now.Date().ToString
        End If
        If gelenTarih <> "" Then
            ' Month and day are padded to two digits, giving yyyyMMdd. An unparsable non-empty
            ' string makes CDate throw.
            Return CDate(gelenTarih).Year & CDate(gelenTarih).Month.ToString.PadLeft(2, "0") & CDate(gelenTarih).Day.ToString.PadLeft(2, "0")
        Else
            Return ""
        End If
    End Function


    ''' <summary>
    ''' Rounds half up to four decimals using Double arithmetic from the literals. Example: 1.23455
    ''' / 0.0001 = 12345.5, plus 0.5000001, floored to 12346, gives 1.2346.
    ''' </summary>
    Function _yuvarla_satir(gelen As Decimal) As Decimal
        Return Math.Floor(gelen / 0.0001 + 0.5000001) * 0.0001
    End Function

    Function _yuvarla(gelen As Decimal) As Decimal

        ' Same idea at two decimals: 2.345 becomes 234.5 + 0.50001, floored to 235, giving 2.35.
        Return Math.Floor(gelen / 0.01 + 0.50001) * 0.01
    End Function

    ''' <summary>
    ''' Nothing or non-numeric input gives defaultDeger.
    ''' </summary>
    Function CDec_(gelen As Object, Optional defaultDeger As Decimal = 0) As Decimal
        If IsNumeric(gelen) Then
            Return CDec(gelen)
        Else
            Return defaultDeger
        End If
    End Function
    ''' <summary>
    ''' The True and False branches only match Boolean values, since IsNumeric rejects those words
    ''' as strings. CInt rounds halves to even, so "2.5" gives 2.
    ''' </summary>
    Function CInt_(gelen As Object, Optional defaultDeger As Integer = 0) As Integer
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString) = UCase("True") Then
                Return 1
            Else
                Return CInt(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Non-numeric input gives defaultDeger, and CLng rounds halves to even.
    ''' </summary>
    Function Clng_(gelen As Object, Optional defaultDeger As Long = 0) As Long
        If IsNumeric(gelen) Then
            Return CLng(gelen)
        Else
            Return defaultDeger
        End If
    End Function

End Module
