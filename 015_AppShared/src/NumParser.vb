Imports System.Reflection

Public Module NumParser

    'Numbers parser
    Public Class Localized
        '==========================================================
        'Procedura      : Str2Double
        'Descrizione    : Converte una stringa (potenzialmente sporca) in un double, correggendo il 
        '                 separatore decimale se necessario
        'Parametri      : str, la stringa da convertire
        '==========================================================
        Public Shared Function Str2Double(ByVal str As String, ByVal defValue As Double) As Double
            ' In VB Nothing = "" is True, so both empty and Nothing parse as 0, not defValue.
            If str = "" Then str = "0"
            ' Every space is removed, so "1 234,5" becomes "1234,5".
            str = Replace(Trim(str), " ", "", , , CompareMethod.Binary)
            'Replace INESATTE se il separatore decimale non corrisponde con quanto memorizzato in str
            Dim NumberDecimalSeparator As String
            Dim AlternateNumberDecimalSeparator As String
            ' Probes the current culture: if the comma is read as a group separator, the
            ' decimal separator is ".".
            If CDbl("3,24") = 324 Then
                NumberDecimalSeparator = "."
                AlternateNumberDecimalSeparator = ","
            Else
                NumberDecimalSeparator = ","
                AlternateNumberDecimalSeparator = "."
            End If
            If (InStr(str, NumberDecimalSeparator) > 0) Then
                If InStr(str, AlternateNumberDecimalSeparator) > 0 Then
                    'caso dei numeri scritti con separatori migliaia e decimali
                    If InStr(str, NumberDecimalSeparator) > InStr(str, AlternateNumberDecimalSeparator) Then
                        str = Replace(str, AlternateNumberDecimalSeparator, "")
                    Else
                        str = Replace(str, NumberDecimalSeparator, "")
                        str = Replace(str, AlternateNumberDecimalSeparator, NumberDecimalSeparator)
                    End If
                End If
            Else
                ' Only the alternate separator is present, so it is taken as decimal: "3,5"
                ' becomes "3.5".
                str = Replace(str, AlternateNumberDecimalSeparator, NumberDecimalSeparator)
            End If

            Dim num As Double
            ' Text that still cannot be converted returns defValue.
            Try
                num = CDbl(str)
            Catch
                num = defValue
            End Try

            Return num
        End Function
    End Class
    Public Class NonLocalized
        Public Shared Function Str2Double(ByVal str As String, ByVal defValue As Double) As Double
            Dim num As Double
            Try
                ' Nothing fails on Replace and returns defValue; Val reads only the leading
                ' number, so "12abc" gives 12 and "abc" gives 0.
                str = str.Replace(",", ".")
                num = Val(str)
            Catch ex As Exception
                num = defValue
            End Try

            Return num
        End Function
    End Class

End Module ' NumParser
