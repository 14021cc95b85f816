' Prices an order line: helpers find a combo item by a tab-delimited field or by its data value,
' and CalcPrice turns a quantity, a price and their units into a two-decimal amount string.
' CalcPrice runs a fixed sequence of unit blocks, each of which may set RetVal, so a later
' matching block overwrites an earlier one. Area prices can first be rewritten as weight prices
' from a basis weight. Weights may be normalised to tons or to the price unit, depending on the
' GCNVTON setting. Foreign-currency conversion comes last, using a contract rate when one is
' supplied and otherwise a rate looked up for the date and order.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Security.Cryptography
Imports System.Deployment
Imports System.DirectoryServices.AccountManagement
Imports eDock.CustomExceptionHandler
Imports Telerik.WinControls.UI
Imports GZipFile
Imports AForge.Video.DirectShow
Imports Infragistics.Win.Misc


Partial Module PublicFunctions
    ''' <summary>
    ''' Late-bound linear search: each item's DataValue is split on tabs and field DataField
    ''' (default 2) is compared, trimmed and case-insensitively, with DataValue. Returns the first
    ''' matching index, or -1 when the list is empty or nothing matches.
    ''' </summary>
    Public Function Find_ComboDataField(ByVal c As Object, ByVal DataValue As String, Optional ByVal DataField As Integer = 2) As Integer
        Dim m As Integer = -1
        Dim j As Integer
        If c.items.count > 0 Then
            For j = 0 To c.Items.Count - 1
                If GetField(c.items(j).DataValue, DataField, vbTab).Trim.ToUpper = DataValue.ToString.Trim.ToUpper Then
                    m = j
                    Exit For
                End If
            Next j
        End If
        Return m
    End Function
    ''' <summary>
    ''' Same search as Find_ComboDataField, but typed to tlDropDown and reading each item's Value.
    ''' </summary>
    Public Function Find_ComboValueField(ByVal c As tlDropDown, ByVal DataValue As String, Optional ByVal DataField As Integer = 2) As Integer
        Dim m As Integer = -1
        Dim j As Integer
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If GetField(c.Items(j).Value, DataField, vbTab).Trim.ToUpper = DataValue.ToString.Trim.ToUpper Then
                    m = j
                    Exit For
                End If
            Next j
        End If
        Return m
    End Function
    ''' <summary>
    ''' Compares the whole DataValue of each item rather than one tab-delimited field; returns -1
    ''' when nothing matches.
    ''' </summary>
    Public Function Find_ComboDataValue(ByVal c As UltraComboEditor, ByVal DataValue As String) As Integer
        Dim m As Integer = -1
        Dim j As Integer
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If c.Items.Item(j).DataValue.ToString.Trim.ToUpper = DataValue.Trim.ToUpper Then
                    m = j
                    Exit For
                End If
            Next j
        End If
        Return m
    End Function
    Public Function CalcPrice(ByVal Wt As Double, ByVal WtUOM As String, ByVal Price As Double, ByVal PrcUOM As String, _
                        ByVal CurCode As String, ByVal RollWd As Double, ByVal RollWdUOM As String, _
                        ByVal LinearLen As Double, ByVal LENUOM As String, Optional ByVal FxDate As Date = #1/1/1990#, _
                        Optional ByVal DoWtConv As Boolean = True, Optional ByVal SalesAmt As Double = 0, _
                        Optional ByVal OrderNo As String = "", Optional ByVal FXContractRate As Double = 0, _
                        Optional ByVal BasisWt As Double = 0, Optional ByVal BasisWtUom As String = "", _
                        Optional ByVal GP As Double = 0, Optional ByVal NoSheets As Double = 0, _
                        Optional ByVal MWeight As Double = 0, Optional ByVal Units As Double = 0) As String
        Dim RetVal As Double
        Dim NewWtUOM As String
        Dim lb As Double
        Dim v As Integer
        Dim NewVal As Double
        Dim BasisWtUOM4Calc As String
        'Variables for Foreign Exchange 
        Dim SalesVal As Double
        Dim FXRate As Double
        ' The default date marks "no date given", and today's rate date is used in its place.
        If FxDate = "1/1/1900" Or FxDate = #1/1/1990# Then FxDate = Now.Date
        If CurCode = "" Then CurCode = SYSCURRENCY
        If PrcUOM = "CONTAINER" And WtUOM = "X" Then
            RetVal = Wt * Price
        End If
        ' Hundredweight pricing. With a sheet count and MWeight, the amount is NoSheets * MWeight
        ' * Price / 100000. Otherwise the weight is converted to pounds, e.g. 5000 LB at 30 gives
        ' 50 * 30 = 1500.
        If PrcUOM = "CWT" Or PrcUOM = "W" Then
            If Not NoSheets = 0 And Not MWeight = 0 Then
                RetVal = NoSheets * MWeight * Price / 100000
            Else
                lb = CnvToLbs(Wt, WtUOM)
                RetVal = lb / 100 * Price
            End If
        End If
        Dim linFT As Double
        ' Basis-weight path: an area price becomes a weight price, and PrcUOM is switched to ST or
        ' MT so the later weight block prices it and the roll-area block below is skipped.
        ' Unsupported unit pairs set Price to 0.
        If (PrcUOM = "CSM" Or PrcUOM = "C" Or PrcUOM = "MSM" Or PrcUOM = "Z" Or PrcUOM = "MSF" Or PrcUOM = "F") _
            And BasisWt <> 0 And Not BasisWtUom = "" And (GALTCSMPRICING Or LinearLen = 0) Then
            BasisWtUOM4Calc = BasisWtUom
            Select Case BasisWtUOM4Calc
                Case "LB"
                    If PrcUOM = "MSF" Or PrcUOM = "F" Then
                        ' e.g. 40 per MSF at basis 50 LB gives 40 * 2000 / 50 = 1600 per short
                        ' ton.
                        Price = (Price * 2000) / BasisWt
                        PrcUOM = "ST"
                    Else
                        Price = 0
                    End If
                Case "GSM"
                    If PrcUOM = "CSM" Or PrcUOM = "C" Then
                        ' e.g. 8 per CSM at 80 GSM gives 8 * 10000 / 80 = 1000 per metric ton.
                        Price = (Price * 10000) / BasisWt
                        PrcUOM = "MT"
                    ElseIf PrcUOM = "MSM" Or PrcUOM = "Z" Then
                        Price = (Price * 1000) / BasisWt
                        PrcUOM = "MT"
                    Else
                        Price = 0
                    End If
            End Select
        End If
        ' Roll-area path, used when there is no basis weight or when every roll width and length
        ' field is filled. Width or length that is not positive yields 0.
        If (PrcUOM = "CSM" Or PrcUOM = "C" Or PrcUOM = "MSM" Or PrcUOM = "Z" Or _
           PrcUOM = "MSF" Or PrcUOM = "F") And (BasisWt = 0 Or BasisWtUom = "" Or _
           (Not RollWd = 0 And Not RollWdUOM = "" And Not LinearLen = 0 And Not LENUOM = "")) Then
            If RollWd > 0 And LinearLen > 0 Then
                If PrcUOM = "MSF" Or PrcUOM = "F" Then
                    ' Width goes to feet; any unit other than IN or CM is treated as millimetres.
                    ' A length already in feet is left unchanged.
                    If RollWdUOM = "IN" Then
                        RollWd = RollWd / 12
                    ElseIf RollWdUOM = "CM" Then
                        RollWd = RollWd / 30.48
                    Else
                        RollWd = RollWd / 304.8
                    End If
                    If Trim(LENUOM) = "M" Then
                        LinearLen = LinearLen * 3.2808399
                    ElseIf Trim(LENUOM) = "MM" Then
                        LinearLen = LinearLen / 304.8
                    ElseIf Trim(LENUOM) = "IN" Then
                        LinearLen = LinearLen / 12
                    End If
                    ' Price is rounded to 5 decimals and area to whole square feet, then priced
                    ' per thousand. E.g. 24 IN by 1000 FT gives 2000 sq ft, and at 50 that is 100.
                    RetVal = CnvNum(Format(Price, "#0.00000")) * CnvNum(Format((CDbl(Format(RollWd, "#0.000000000000")) * LinearLen), "#0")) / 1000
                End If
                If PrcUOM = "CSM" Or PrcUOM = "C" Then
                    ' Width goes to metres; any unit other than IN or CM is treated as
                    ' millimetres.
                    If RollWdUOM = "IN" Then
                        RollWd = RollWd * 0.0254
                    ElseIf RollWdUOM = "CM" Then
                        RollWd = RollWd / 100
                    Else
                        RollWd = RollWd / 1000
                    End If
                    If Trim(LENUOM) = "FT" Then
                        LinearLen = LinearLen * 0.3048
                    ElseIf Trim(LENUOM) = "IN" Then
                        LinearLen = LinearLen * 0.0254
                    ElseIf Trim(LENUOM) = "MM" Then
                        LinearLen = LinearLen / 1000
                    End If
                    ' Area is rounded to whole square metres before pricing per hundred. E.g. 500
                    ' MM by 2000 M gives 1000, and at 5 that is 50.00.
                    linFT = CnvNum(Format(RollWd * LinearLen, "#0"))
                    RetVal = CnvNum(Format(CnvNum(Format(Price, "#0.00000")) * linFT / 100, "#0.00"))
                    ' A non-zero Units multiplies the per-roll amount, e.g. 3 units gives 150.00.
                    If Not Units = 0 Then RetVal = CnvNum(Format(CnvNum(Format(Price, "#0.00000")) * linFT / 100 * Units, "#0.00"))
                End If
                If PrcUOM = "MSM" Or PrcUOM = "Z" Then
                    If RollWdUOM = "IN" Then
                        RollWd = RollWd * 0.0254
                    ElseIf RollWdUOM = "CM" Then
                        RollWd = RollWd / 100
                    Else
                        RollWd = RollWd / 1000
                    End If
                    If Trim(LENUOM) = "FT" Then
                        LinearLen = LinearLen * 0.3048
                    ElseIf Trim(LENUOM) = "IN" Then
                        LinearLen = LinearLen * 0.0254
                    ElseIf Trim(LENUOM) = "MM" Then
                        LinearLen = LinearLen / 1000
                    End If
                    linFT = CnvNum(Format(RollWd * LinearLen, "#0"))
                    ' Same as the CSM case, but priced per thousand square metres.
                    RetVal = CnvNum(Format(CnvNum(Format(Price, "#0.00000")) * linFT / 1000, "#0.00"))
                    If Not Units = 0 Then RetVal = CnvNum(Format(CnvNum(Format(Price, "#0.00000")) * linFT / 1000 * Units, "#0.00"))
                End If
            Else
                RetVal = 0
            End If
        End If
        'Change the Weight UOM to tons or lbs for calculation purposes
        If DoWtConv Then
            ' GCNVTON picks the weight normalisation: 0 converts to short tons ("S"), 2 converts
            ' to the price unit via pounds, and any other value skips it. Count, area, cent,
            ' hundredweight and board-foot price units are excluded.
            v = CInt(CnvStgNum(CStr(GCNVTON)))
            If Not PrcUOM = "EA" And Not PrcUOM = "E" And Not PrcUOM = "MEA" And Not PrcUOM = "H" And Not PrcUOM = "MSF" And Not PrcUOM = "F" And _
                Not PrcUOM = "¢/$100" And Not PrcUOM = "¢/$110" And Not PrcUOM = "CWT" And Not PrcUOM = "W" And Not PrcUOM = "FBM" And Not PrcUOM = "X" And _
                Not PrcUOM = "MFBM" And Not PrcUOM = "Y" And (v = 0 Or v = 2) Then
                NewVal = 0
                Select Case v
                    Case 0
                        NewWtUOM = "S"
                        If GROUNDWEIGHT5DEC Then
                            ' GROUNDWEIGHT5DEC keeps 5 decimals instead of 3.
                            NewVal = CnvNum(Format(CnvToTons(Wt, WtUOM), "#0.00000"))
                        Else
                            'round to 3 decimal places
                            NewVal = CnvNum(Format(CnvToTons(Wt, WtUOM), "#0.000"))
                        End If
                    Case 2
                        NewWtUOM = PrcUOM
                        lb = CnvToLbs(Wt, WtUOM)
                        If GROUNDWEIGHT5DEC Then
                            NewVal = CnvNum(CnvFromLbs(lb, PrcUOM))
                        Else
                            NewVal = CnvNum(CnvFromLbs(lb, PrcUOM))
                        End If

                End Select
                Wt = NewVal
                WtUOM = NewWtUOM
            End If
        End If
        ' Weight pricing brings both sides to pounds: Price becomes per pound and Wt becomes
        ' pounds, and unlisted units are left as they are. E.g. 800 per TON is 0.4 per lb, 2 MT is
        ' 4409.2 lb, and the product is 1763.68.
        If Not PrcUOM = "MSF" And Not PrcUOM = "F" And Not PrcUOM = "CSM" And Not PrcUOM = "C" And Not PrcUOM = "MSM" And Not PrcUOM = "Z" And Not PrcUOM = "CWT" And Not PrcUOM = "W" Then
            Select Case PrcUOM
                Case "TON", "TONS", "ST", "S", "T"
                    Price = Price / 2000
                Case "KILO", "KILOS", "KG", "K"
                    Price = Price / 2.2046
                Case "MT", "MTS", "M", "ADMT", "A"
                    Price = Price / 2204.6
                Case "LT", "G"
                    Price = Price / 2240
            End Select
            Select Case WtUOM
                Case "ST", "TON", "TONS", "S", "T"
                    Wt = Wt * 2000
                Case "KILO", "KILOS", "KG", "K"
                    Wt = Wt * 2.2046
                Case "MT", "MTS", "M", "ADMT", "A"
                    Wt = Wt * 2204.6
                Case "LT", "G"
                    Wt = Wt * 2240
            End Select
            RetVal = Wt * Price
        End If

        ' Cent-based units charge a rate in cents per $100 of SalesAmt; "¢/$110" first raises
        ' SalesAmt by 10%. This replaces any weight amount set above.
        If InStr(PrcUOM, "¢") > 0 Then
            If PrcUOM = "¢/$100" Then
                SalesVal = SalesAmt
            Else
                SalesVal = SalesAmt * 1.1
            End If

            ' A contract rate takes priority over the rate looked up for the currency, date and
            ' order.
            If FOREIGNEXCHANGE And Not CurCode = SYSCURRENCY Then
                If Not FXContractRate = 0 Then
                    FXRate = FXContractRate
                Else
                    FXRate = CDbl(GetHFXRate(CurCode, FxDate, OrderNo, Nothing))
                End If
                Price = Price / FXRate
            End If
            ' E.g. SalesAmt 1000 at 50 ¢/$100 gives 1000 / 100 * 50 / 100 = 5.00.
            RetVal = Format((SalesVal / 100 * Price / 100), "#0.00")
        End If
        ' Per-thousand pricing for counts, applied only when the quantity is in each units.
        If (PrcUOM = "MEA" Or PrcUOM = "H") And (WtUOM = "EA" Or WtUOM = "E") Then
            RetVal = Wt * (Price / 1000)
        End If
        ' Per-thousand board-foot pricing, applied only when the quantity is in board feet.
        If (PrcUOM = "MFBM" Or PrcUOM = "Y") And (WtUOM = "FBM" Or WtUOM = "X") Then
            RetVal = Wt * (Price / 1000)
        End If

        ' Price is a percentage of the GP argument.
        If InStr(PrcUOM, "% GP") > 0 Then
            RetVal = GP * (Price / 100)
        End If
        ' Price is a percentage of SalesAmt; for a foreign currency the percentage is first
        ' divided by the exchange rate.
        If InStr(PrcUOM, "% BUY") > 0 Or InStr(PrcUOM, "% SELL") > 0 Then
            If FOREIGNEXCHANGE And Not CurCode = SYSCURRENCY Then
                If Not FXContractRate = 0 Then
                    FXRate = FXContractRate
                Else
                    FXRate = CDbl(GetHFXRate(CurCode, FxDate, OrderNo, Nothing))
                End If
                Price = Price / FXRate
            End If
            RetVal = SalesAmt * (Price / 100)
        End If
        ' Flat amount: the price itself is the result.
        If (PrcUOM = "(na)" Or PrcUOM = "(") Then
            RetVal = Price
        End If

        ' Final currency step: for a non-system currency, the amount is rounded to 2 decimals and
        ' then multiplied by the contract or looked-up rate.
        If FOREIGNEXCHANGE Then
            If Not CurCode = SYSCURRENCY Then
                If Not FXContractRate = 0 Then
                    FXRate = FXContractRate
                Else
                    FXRate = CDbl(GetHFXRate(CurCode, FxDate, OrderNo, Nothing))
                End If
                RetVal = CnvNum(Format(RetVal, "#0.00")) * FXRate
            End If
        End If
        
        ' Returned as text with two decimals, not as a number.
        CalcPrice = Format(RetVal, "#0.00")
    End Function
    End Module
