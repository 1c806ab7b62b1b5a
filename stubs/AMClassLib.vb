' AMClassLib: a stand-in for the outside library clsAM, which the program calls for the 3-D
' finite-element analysis of rigid pavements and overlays (the _NP procedures). It cannot be had
' here. This is a plain stand-in built on the layered elastic analysis of clsLEAF, not the 3-D
' finite-element engine: results of the _NP procedures follow the layered elastic (_Adj) ones.
'
' For every row i with CalcStress(i) = 0 it takes, over the row's evaluation points, the largest
' |horizontal stress| (clsLEAF's Response) at the bottom of layer 1 (column 1) and at the bottom
' of layer 2 (column 2; left 0 when layer 2 is the half-space), and turns each interior stress
' into an edge stress with the program's own rule (LeafInteriorToEdge_Adj in
' modDesignRigid_Adj.vb): 0.75 * FactorH, FactorH from the subgrade modulus Modulus(NLayers)
' and the gear code. Two inputs of that rule are not in LEAFACParms and are derived here:
'   - the tire track ACTT (library libTT) of F, J and H gears is the span of the row's TireX;
'   - "WFBF" rows count as gear F; a "WFBN" row counts as F, or as N when an earlier row has the
'     same ACname (the extra row the program appends for it).
' Response is allocated as (NAC, 2), psi, positive; rows with CalcStress(i) <> 0 stay 0.
' AllResp gets clsLEAF's components at the bottom of layer 1 for the rows computed.
' UserInterrupted True on entry returns at once; it is never set here. DesignType and JobName
' are accepted and not used.

Imports LEAFClassLib

Namespace AMClassLib

    Public Class clsAM

        Public Sub ComputeResponse(ByVal Options As clsLEAF.LEAFoptions, ByVal NAC As Integer, ByRef ACParms() As clsLEAF.LEAFACParms, ByRef StrParms As clsLEAF.LEAFStrParms, ByRef Response(,) As Double, ByRef AllResp(,,) As Double, ByRef CalcStress() As Integer, ByVal DesignType As Integer, ByVal JobName As String, ByRef UserInterrupted As Boolean)
            If UserInterrupted Then Exit Sub
            ReDim Response(NAC, 2)
            If NAC < 1 OrElse StrParms.NLayers < 1 Then Exit Sub

            ' The rows to compute, passed to clsLEAF as rows 1 .. n.
            Dim rows As New List(Of Integer)
            For i As Integer = 1 To NAC
                If CalcStress Is Nothing OrElse i > UBound(CalcStress) OrElse CalcStress(i) = 0 Then rows.Add(i)
            Next
            If rows.Count = 0 Then Exit Sub
            Dim n As Integer = rows.Count
            Dim sel(n) As clsLEAF.LEAFACParms
            For k As Integer = 1 To n
                sel(k) = ACParms(rows(k - 1))
            Next

            Dim S As clsLEAF.LEAFStrParms = StrParms
            Dim LEAF As New clsLEAF
            For col As Integer = 1 To 2
                If col = 2 AndAlso StrParms.NLayers < 3 Then Exit For
                If UserInterrupted Then Exit Sub
                S.EvalLayer = col
                S.EvalDepth = Math.Abs(StrParms.Thick(1))
                If col = 2 Then S.EvalDepth += Math.Abs(StrParms.Thick(2))
                Dim resp(,) As Double = Nothing, all(,,) As Double = Nothing
                LEAF.ComputeResponse(Options, n, sel, S, resp, all)
                If col = 1 Then ReDim AllResp(NAC, UBound(all, 2), 8)
                For k As Integer = 1 To n
                    Dim i As Integer = rows(k - 1), smax As Double = 0
                    For j As Integer = 1 To UBound(resp, 2)
                        smax = Math.Max(smax, Math.Abs(resp(k, j)))
                        If col = 1 Then
                            For c As Integer = 1 To 8
                                AllResp(i, j, c) = all(k, j, c)
                            Next
                        End If
                    Next
                    Response(i, col) = EdgeFactor(ACParms, i, StrParms.Modulus(StrParms.NLayers)) * smax
                Next
            Next
        End Sub

        ' 0.75 * FactorH of LeafInteriorToEdge_Adj for row i.
        Private Shared Function EdgeFactor(ByRef AC() As clsLEAF.LEAFACParms, ByVal i As Integer, ByVal SubgradeModulus As Double) As Double
            Dim Ed As Double = SubgradeModulus / 1000
            Dim F As Double = 1.048 + Ed * 0.013227 - Ed * Ed * 0.00018004
            Dim G As String = If(AC(i).libGear, "")
            Dim Name As String = If(AC(i).ACname, "")
            If G = "WFBF" Then G = "F"
            If G = "WFBN" Then
                G = "F"
                For k As Integer = 1 To i - 1
                    If AC(k).ACname = AC(i).ACname AndAlso AC(k).libGear = "WFBN" Then G = "N"
                Next
            End If
            ' Tire track: the span of TireX.
            Dim ACTT As Double = 0
            If AC(i).NTires > 0 Then
                Dim lo As Double = AC(i).TireX(1), hi As Double = AC(i).TireX(1)
                For k As Integer = 2 To AC(i).NTires
                    lo = Math.Min(lo, AC(i).TireX(k)) : hi = Math.Max(hi, AC(i).TireX(k))
                Next
                ACTT = hi - lo
            End If
            Select Case G
                Case "F", "J", "H"
                    F *= 1.385 - 0.0071 * ACTT
                Case "A", "B"
                    F *= 1.4 - Ed * 0.0086 + Ed * Ed * 0.0001040754
                Case "D", "HB"
                    If (Left(Name, 8) = "A340-500" OrElse Left(Name, 8) = "A340-600") AndAlso InStr(4, Name, "Belly", CompareMethod.Text) > 0 Then
                        F *= 1.385 - 0.0071 * ACTT
                    Else
                        F *= 1.303 - Ed * 0.00524 + Ed * Ed * 0.00006516
                    End If
                Case "N", "M"
                    F *= 0.93746 + 0.00137 * Ed + 0.0000046124 * Ed * Ed
                Case "E"
                    F *= 1.26799 - 0.0042554 * Ed + 0.0000541 * Ed * Ed
                Case "K"
                    F *= 1.006 + 0.01 * Ed - 0.0001466 * Ed * Ed
            End Select
            Return 0.75 * F
        End Function

    End Class

End Namespace
