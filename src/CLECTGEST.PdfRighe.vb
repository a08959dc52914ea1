' Builds the fixed-width text that fills each numbered bookmark in the body of a PDF form, one
' DataRow of detail data at a time. GeneraPdf_SostituisciTestoCorpo maps a bookmark code to a
' field, formats it, then aligns it into exactly nLen characters. Short codes and flags are spread
' out with AggiungiSpazi, which puts a space after every character but the last. Amounts pass
' through PdfFormatNumber and then have only their two decimal digits spaced. One code reads row 0
' of the shared CTTESTATE table instead of the passed row, so that table must hold a row first.
Partial Public Class CLECTGEST
    Inherits CLE__BASE
    Overridable Function GeneraPdf_SostituisciTestoCorpo(ByVal strBookmark As String, ByVal nLen As Integer, ByRef dtrT As DataRow) As String
        ' Start with a blank field of nLen characters; an unknown bookmark, or an exception caught
        ' below, returns this blank field.
        Dim strTmp As String = "".PadLeft(nLen)
        Dim nCentrato As Integer = 0
        Dim strDatoFormattato As String = ""
        Dim strDecimale As String = ""
        Dim nAllineamento As Integer = 2
        Try

            ' Text fields are left-aligned by default; each amount case below switches to right
            ' alignment.
            nAllineamento = 0

            With dtrT
                Select Case strBookmark
                    Case "C001"
                        strDatoFormattato = AggiungiSpazi(NTSCStr(dsShared.Tables("CTTESTATE").Rows(0)("ctt_codfis")))
                    Case "C002"
                        ' Zero-pads the module number to two digits before spacing, so 3 becomes
                        ' "03" and then "0 3".
                        strDatoFormattato = AggiungiSpazi(Right("0" & NTSCStr(.Item("ctr_modulo")), 2))
                    Case "C003"
                        ' A zero month gives an empty string rather than "00", so the field prints
                        ' blank.
                        strDatoFormattato = AggiungiSpazi(NTSCStr(IIf(NTSCInt(.Item("ctr_mese")) <> 0, Right("0" & NTSCStr(.Item("ctr_mese")), 2), "")))
                    Case "C004"
                        strDatoFormattato = NTSCStr(IIf(NTSCInt(.Item("ctr_trimestre")) <> 0, NTSCInt(.Item("ctr_trimestre")), ""))
                    Case "C005"
                        ' The "S" flag prints as 1, and any other value prints as blank.
                        strDatoFormattato = NTSCStr(IIf(NTSCStr(.Item("ctr_subforn")) = "S", 1, ""))
                    Case "C006"
                        strDatoFormattato = NTSCStr(IIf(NTSCInt(.Item("ctr_eventiecc")) <> 0, NTSCInt(.Item("ctr_eventiecc")), ""))
                    Case "C022"
                        strDatoFormattato = NTSCStr(IIf(NTSCStr(.Item("ctr_opstraor")) = "S", 1, ""))
                    Case "C007"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_totoperatt")))
                        ' Keeps the integer part and the separator space, then spaces only the two
                        ' decimals: 1234.5 gives "1234 50" from PdfFormatNumber and "1234 5 0"
                        ' here.
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C008"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_totoperpass")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C009"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_ivaesig")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C010"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_ivadetr")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C011"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_ivadovuta")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C012"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_ivacred")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C013"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_debprec")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C014"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_credprec")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C015"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_credannoprec")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C016"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_versautoue")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C017"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_credimposta")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C018"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_interdov")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C023"
                        strDatoFormattato = NTSCStr(IIf(NTSCInt(.Item("ctr_metodo")) <> 0, NTSCInt(.Item("ctr_metodo")), ""))
                    Case "C019"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_accdov")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C020"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_impvers")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                    Case "C021"
                        strDecimale = PdfFormatNumber(NTSCDec(.Item("ctr_impcred")))
                        strDatoFormattato = strDecimale.Substring(0, strDecimale.Length - 2) & AggiungiSpazi(Right(strDecimale, 2))
                        nAllineamento = 2
                End Select
            End With
            Select Case nAllineamento
                Case 0
                    ' Cuts the text to nLen characters, then pads it on the right to nLen; with
                    ' nLen 5, "AB" becomes "AB   ".
                    strTmp = Left(strDatoFormattato & "".PadLeft(nLen - Len(Left(strDatoFormattato, nLen))), nLen)
                Case 1
                    strDatoFormattato = Right(strDatoFormattato, nLen)
                    ' Splits the leftover width in two, and the remainder goes to the right-hand
                    ' padding.
                    nCentrato = NTSCInt((nLen - Len(strDatoFormattato)) / 2)
                    strTmp = "".PadLeft(nCentrato) & strDatoFormattato & "".PadLeft(nLen - (Len(strDatoFormattato) + nCentrato))
                Case 2
                    ' Keeps the rightmost nLen characters, so an amount that is too long loses its
                    ' leading digits, not its decimals, then pads on the left; with nLen 10, "1234
                    ' 5 0" becomes "  1234 5 0".
                    strDatoFormattato = Right(strDatoFormattato, nLen)
                    strTmp = "".PadLeft(nLen - Len(strDatoFormattato)) & strDatoFormattato
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return strTmp
    End Function
    ''' <summary>
    ''' Turns "12" into "1 2" by adding a space after each character and then dropping the final
    ''' trailing space.
    ''' </summary>
    Overridable Function AggiungiSpazi(ByVal strIn As String) As String
        Dim strTmp As String = ""
        Try
            ' Returns early on empty input, because trimming the trailing space from an empty
            ' result would have nothing to remove.
            If strIn = "" Then
                AggiungiSpazi = ""
                Exit Function
            End If


            For i As Integer = 0 To strIn.Length - 1
                strTmp = strTmp & CStr(strIn.Chars(i)) & " "
            Next
            strTmp = Left(strTmp, strTmp.Length - 1)
            AggiungiSpazi = strTmp
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' After an error the function result was never assigned, so callers receive Nothing,
            ' not a string.
            Exit Function
        End Try
    End Function
    '''<summary>
    '''Modifica un numero decimale secondo il formato utilizzato dall'agenzia delle entrate
    '''</summary>
    '''<param name="dNumber">Numero decimale da elaborare</param>
    '''<returns>Stringa nel quale il separatore decimale viene rimpiazzato con uno spazio</returns>
    Overridable Function PdfFormatNumber(ByVal dNumber As Decimal) As String
        Dim strTmp As String = ""
        Try
            ' Zero is written as "0 00" directly, giving callers at least four characters for the
            ' two-decimal split they make.
            If dNumber = 0 Then
                strTmp = "0 00"
            Else
                ' Format$ follows the current culture, so the replaced comma is the decimal
                ' separator only where that culture uses a comma; the result is rounded to two
                ' decimals.
                strTmp = Replace(Format$(dNumber, "0.00"), ",", " ")
                If dNumber < 0 Then
                    ' Negative values are formatted from their absolute value and given a "- "
                    ' prefix, so -12.3 becomes "- 12 30"; the caller then spaces only the
                    ' decimals, giving "- 12 3 0".
                    strTmp = Replace(Format$(Math.Abs(dNumber), "0.00"), ",", " ")
                    strTmp = "- " & strTmp
                End If
            End If
        Catch ex As Exception
            ' After an error the empty initial string is returned, and the callers' Substring on
            ' it throws into their own handler.
            GestErr(ex, Me, "")
        End Try
        Return strTmp
    End Function

End Class
