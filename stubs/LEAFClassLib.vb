' LEAFClassLib: a stand-in for the outside layered elastic analysis library (clsLEAF), which
' cannot be had here. It has only the members the program uses, and does the real work:
' linear elastic layers over a half-space under circular tire loads.
'
' Method. Every layer is isotropic and linear elastic (Modulus in psi, Poisson ratio from 0 up to
' and including 0.5; no formula divides by 1 - 2 nu). Layer NLayers is the half-space; its Thick
' is ignored. A layer of finite thickness with nu = 0.5 is taken with nu = 0.4999: a thin
' incompressible layer is singular at small m (results change by about 1e-4). Tire k of a row is a
' uniform vertical pressure p = TirePress(k) (psi) on a circle of radius
' a = Sqrt((GearLoad / NTires) / (pi * p)) (in) centred at (TireX(k), TireY(k)). One circular
' load is solved in the Hankel domain: in each layer a Love stress function made of e^(-m z)
' terms only (so large m cannot overflow), layer stiffness matrices assembled and solved at each m.
' The m-integrals use Gauss-Legendre on one grid per call; the kernel on that grid is reused for
' every row, point and tire. The tires of a row are superposed in Cartesian components.
'
' InterfaceParm(i) describes the interface at the bottom of layer i (i = 1 .. NLayers - 1):
'   0 (or less)   fully bonded: u, w, sigma_z and tau_rz continuous.
'   1 (or more)   frictionless (full slip): tau_rz = 0 on both sides, w and sigma_z continuous.
'   0 < p < 1     partly bonded, a Goodman shear spring: tau = K (u_upper - u_lower), the shear
'                 resisting the slip, with K = (1 - p) / p * Modulus(i) / Thick(i) (psi per in).
'   A missing InterfaceParm array counts as bonded.
'
' Evaluation: at depth EvalDepth (in, positive down; the sign is dropped) inside layer EvalLayer.
' The depth is normally an interface, so EvalLayer picks the side. Every aircraft row i is
' evaluated at its points (EvalX(j), EvalY(j)), from all tires of that row.
'
' Outputs, 1-based, allocated here. NCol = the largest NEvalPoints over the rows; unused cells 0.
'   Response(NAC, NCol)    the larger horizontal principal stress, psi, tension positive.
'   AllResp(NAC, NCol, 8)  1 sigma_x, 2 sigma_y, 3 tau_xy, 4 sigma_z (psi, tension positive),
'                          5 eps_x, 6 eps_y, 7 eps_z (strains, extension positive),
'                          8 the larger horizontal principal strain.
'                          Strains follow from Hooke's law with the Modulus and Poisson of EvalLayer.
'   The flexible design reads AllResp(i, j, 7), the vertical strain at the top of the subgrade
'   (EvalDepth = depth of the subgrade top, EvalLayer = NLayers), and AllResp(i, j, 8), the
'   horizontal strain at the bottom of the asphalt (EvalLayer = 1, EvalDepth = Thick(1)).
' Options is accepted and not used: both values give the same outputs.

Namespace LEAFClassLib

    Public Class clsLEAF

        Public Enum LEAFoptions
            leafComputeStrain
            kZZlayers
        End Enum

        ' One gear of one aircraft. Arrays are 1-based (element 0 unused).
        Public Structure LEAFACParms
            Public ACname As String
            Public GearLoad As Double          ' lb on the gear
            Public NTires As Integer
            Public TirePress() As Double       ' psi
            Public TireX() As Double           ' in
            Public TireY() As Double
            Public NEvalPoints As Integer
            Public EvalX() As Double           ' in
            Public EvalY() As Double
            Public libGear As String
        End Structure

        ' The pavement and where to evaluate it. Arrays are 1-based (element 0 unused).
        Public Structure LEAFStrParms
            Public NLayers As Integer
            Public Thick() As Double           ' in
            Public Modulus() As Double         ' psi
            Public Poisson() As Double
            Public InterfaceParm() As Double   ' see the convention at the top of the file
            Public EvalDepth As Double         ' in, positive down
            Public EvalLayer As Integer
        End Structure

        ' Six-point Gauss-Legendre nodes and weights on (-1, 1).
        Private Shared ReadOnly GX() As Double = {-0.932469514203152, -0.661209386466265, -0.238619186083197, 0.238619186083197, 0.661209386466265, 0.932469514203152}
        Private Shared ReadOnly GW() As Double = {0.17132449237917, 0.360761573048139, 0.467913934533469, 0.467913934533469, 0.360761573048139, 0.17132449237917}

        ' The structure of the current call, by layer (1-based).
        Private NL As Integer, NDof As Integer
        Private LH() As Double, LE() As Double, LNu() As Double, LG() As Double, LTop() As Double
        Private Spring() As Double         ' at the bottom of layer i: -1 bonded, else K (0 = frictionless)
        Private DofU1() As Integer, DofW1() As Integer, DofU2() As Integer, DofW2() As Integer
        ' Work arrays for one m.
        Private KG(,) As Double, RHS() As Double, KE(,) As Double, DI(,) As Double, DIL(,) As Double
        Private DM(,) As Double, FM(,) As Double, BS(,) As Double, Ed() As Double

        Public Sub ComputeResponse(ByVal Options As LEAFoptions, ByVal NAC As Integer, ByRef ACParms() As LEAFACParms, ByRef StrParms As LEAFStrParms, ByRef Response(,) As Double, ByRef AllResp(,,) As Double)
            Dim i As Integer, j As Integer, k As Integer, q As Integer
            Dim NCol As Integer = 1
            For i = 1 To NAC
                If ACParms(i).NEvalPoints > NCol Then NCol = ACParms(i).NEvalPoints
            Next
            ReDim Response(NAC, NCol)
            ReDim AllResp(NAC, NCol, 8)
            If NAC < 1 OrElse StrParms.NLayers < 1 Then Exit Sub
            SetupStructure(StrParms)

            ' Where to evaluate: layer L, at zeta below its top.
            Dim L As Integer = Math.Max(1, Math.Min(StrParms.EvalLayer, NL))
            Dim z As Double = Math.Abs(StrParms.EvalDepth)
            Dim zeta As Double = Math.Max(0, z - LTop(L))
            If L < NL AndAlso zeta > LH(L) Then zeta = LH(L)

            ' Rmax = the largest tire radius plus tire-to-point distance: no m-interval holds more than
            ' one oscillation of J1(ma) J0(mr). The kernel decays like e^(-m z): it is spent by m = 30 / z.
            Dim Rmax As Double = 0
            For i = 1 To NAC
                With ACParms(i)
                    For k = 1 To .NTires
                        Dim a As Double = TireRadius(ACParms(i), k)
                        If a <= 0 Then Continue For
                        If a > Rmax Then Rmax = a
                        For j = 1 To .NEvalPoints
                            Dim r As Double = Math.Sqrt((.EvalX(j) - .TireX(k)) ^ 2 + (.EvalY(j) - .TireY(k)) ^ 2) + a
                            If r > Rmax Then Rmax = r
                        Next
                    Next
                End With
            Next
            If Rmax <= 0 Then Exit Sub
            Dim zq As Double = Math.Max(z, 0.5)
            Dim mMax As Double = 30 / zq
            Dim dm As Double = Math.Min(2 * Math.PI / Rmax, 2 / zq)

            ' Interval edges: 0, dm/16, dm/8, dm/4, dm/2, dm, 2 dm, ... up to mMax.
            Dim edges As New List(Of Double) From {0, dm / 16, dm / 8, dm / 4, dm / 2, dm}
            Do While edges(edges.Count - 1) < mMax
                edges.Add(edges(edges.Count - 1) + dm)
            Loop
            Dim nq As Integer = 6 * (edges.Count - 1)
            Dim mq(nq - 1) As Double, wq(nq - 1) As Double
            For q = 0 To edges.Count - 2
                Dim h2 As Double = (edges(q + 1) - edges(q)) / 2
                For k = 0 To 5
                    mq(6 * q + k) = edges(q) + h2 * (1 + GX(k))
                    wq(6 * q + k) = h2 * GW(k)
                Next
            Next

            ' Kernel at every node, for a unit surface pressure transform.
            Dim kA(nq - 1) As Double, kB(nq - 1) As Double, kU(nq - 1) As Double, kS(nq - 1) As Double
            Dim kv(4) As Double
            For q = 0 To nq - 1
                KernelAt(mq(q), L, zeta, kv)
                kA(q) = kv(0) : kB(q) = kv(1) : kU(q) = kv(2) : kS(q) = kv(3)
            Next

            Dim EL As Double = LE(L), NuL As Double = LNu(L)
            For i = 1 To NAC
                With ACParms(i)
                    If .NTires < 1 OrElse .NEvalPoints < 1 Then Continue For
                    ' Distinct radii in this row, each with its weighted kernel arrays.
                    Dim radii As New List(Of Double), wts As New List(Of Double(,))
                    Dim tIdx(.NTires) As Integer
                    For k = 1 To .NTires
                        Dim a As Double = TireRadius(ACParms(i), k)
                        tIdx(k) = -1
                        If a <= 0 Then Continue For
                        tIdx(k) = radii.IndexOf(a)
                        If tIdx(k) < 0 Then
                            Dim w(3, nq - 1) As Double, j0 As Double, j1x As Double
                            For q = 0 To nq - 1
                                Bessel01(mq(q) * a, j0, j1x)
                                Dim f As Double = wq(q) * a * (mq(q) * a) * j1x
                                w(0, q) = f * kA(q) : w(1, q) = f * kB(q) : w(2, q) = f * kU(q) : w(3, q) = f * kS(q)
                            Next
                            radii.Add(a) : wts.Add(w)
                            tIdx(k) = radii.Count - 1
                        End If
                    Next
                    ' Integrals by (distance, radius), reused among the tires and points of the row.
                    Dim cache As New Dictionary(Of Long, Double())
                    For j = 1 To .NEvalPoints
                        Dim sx As Double = 0, sy As Double = 0, txy As Double = 0, sz As Double = 0
                        For k = 1 To .NTires
                            If tIdx(k) < 0 Then Continue For
                            Dim dx As Double = .EvalX(j) - .TireX(k), dy As Double = .EvalY(j) - .TireY(k)
                            Dim r As Double = Math.Sqrt(dx * dx + dy * dy)
                            Dim key As Long = CLng(Math.Round(r * 10000.0)) * 1000 + tIdx(k)
                            Dim s3 As Double() = Nothing
                            If Not cache.TryGetValue(key, s3) Then
                                s3 = RingStresses(r, wts(tIdx(k)), mq)
                                cache.Add(key, s3)
                            End If
                            Dim p As Double = .TirePress(k)
                            Dim c As Double = 1, s As Double = 0
                            If r > 0.000001 Then c = dx / r : s = dy / r
                            sx += p * (s3(0) * c * c + s3(1) * s * s)
                            sy += p * (s3(0) * s * s + s3(1) * c * c)
                            txy += p * (s3(0) - s3(1)) * s * c
                            sz += p * s3(2)
                        Next
                        Dim ex As Double = (sx - NuL * (sy + sz)) / EL
                        Dim ey As Double = (sy - NuL * (sx + sz)) / EL
                        Dim ez As Double = (sz - NuL * (sx + sy)) / EL
                        Dim exy As Double = txy * (1 + NuL) / EL      ' tensor shear strain
                        Response(i, j) = (sx + sy) / 2 + Math.Sqrt(((sx - sy) / 2) ^ 2 + txy * txy)
                        AllResp(i, j, 1) = sx : AllResp(i, j, 2) = sy : AllResp(i, j, 3) = txy : AllResp(i, j, 4) = sz
                        AllResp(i, j, 5) = ex : AllResp(i, j, 6) = ey : AllResp(i, j, 7) = ez
                        AllResp(i, j, 8) = (ex + ey) / 2 + Math.Sqrt(((ex - ey) / 2) ^ 2 + exy * exy)
                    Next
                End With
            Next
        End Sub

        ' Contact radius of tire k, in; 0 when the tire carries nothing.
        Private Shared Function TireRadius(ByRef AC As LEAFACParms, ByVal k As Integer) As Double
            If AC.NTires < 1 OrElse AC.GearLoad <= 0 OrElse AC.TirePress(k) <= 0 Then Return 0
            Return Math.Sqrt(AC.GearLoad / AC.NTires / (Math.PI * AC.TirePress(k)))
        End Function

        ' sigma_r, sigma_theta, sigma_z per unit pressure at distance r from the centre of a load
        ' whose weighted kernel arrays are w (rows: A, B, U, S).
        Private Shared Function RingStresses(ByVal r As Double, ByVal w(,) As Double, ByVal mq() As Double) As Double()
            Dim sA As Double = 0, sB As Double = 0, sU As Double = 0, sS As Double = 0
            Dim j0 As Double, j1x As Double
            For q As Integer = 0 To mq.Length - 1
                Bessel01(mq(q) * r, j0, j1x)
                sA += w(0, q) * j0 : sB += w(1, q) * j0 : sU += w(2, q) * j1x : sS += w(3, q) * j0
            Next
            Return New Double() {sA - sU, sB + sU, sS}
        End Function

        ' Reads the layers, numbers the unknowns (U and W at the surface and at each interface, with
        ' a second U below an interface that is not bonded) and sizes the work arrays.
        Private Sub SetupStructure(ByRef S As LEAFStrParms)
            NL = S.NLayers
            ReDim LH(NL), LE(NL), LNu(NL), LG(NL), LTop(NL), Spring(NL)
            ReDim DofU1(NL), DofW1(NL), DofU2(NL), DofW2(NL)
            Dim n As Integer = 2
            DofU1(1) = 0 : DofW1(1) = 1
            For i As Integer = 1 To NL
                LE(i) = S.Modulus(i)
                LNu(i) = Math.Min(If(i < NL, 0.4999, 0.5), Math.Max(0, S.Poisson(i)))
                LG(i) = LE(i) / (2 * (1 + LNu(i)))
                If i > 1 Then LTop(i) = LTop(i - 1) + LH(i - 1)
                If i = NL Then Exit For
                LH(i) = Math.Abs(S.Thick(i))
                Dim p As Double = 0
                If S.InterfaceParm IsNot Nothing AndAlso UBound(S.InterfaceParm) >= i Then p = S.InterfaceParm(i)
                If p <= 0 Then
                    Spring(i) = -1
                ElseIf p >= 1 Then
                    Spring(i) = 0
                Else
                    Spring(i) = (1 - p) / p * LE(i) / LH(i)
                End If
                DofU2(i) = n : DofW2(i) = n + 1 : n += 2
                DofW1(i + 1) = DofW2(i)
                If Spring(i) < 0 Then
                    DofU1(i + 1) = DofU2(i)
                Else
                    DofU1(i + 1) = n : n += 1
                End If
            Next
            NDof = n
            ReDim KG(n - 1, n - 1), RHS(n - 1), KE(4, 4), DI(4, 4), DIL(4, 4), DM(4, 4), FM(4, 4), BS(3, 4), Ed(4)
        End Sub

        ' Kernel at m for layer L at zeta below its top, for the surface pressure transform 1
        ' (sigma_z = -1 at the surface). k(0) = A, k(1) = B, k(2) = U, k(3) = S, k(4) = T, with
        '   sigma_r = p a Int J1(ma) (A J0(mr) - U J1(mr)/(mr)) dm
        '   sigma_t = p a Int J1(ma) (B J0(mr) + U J1(mr)/(mr)) dm
        '   sigma_z = p a Int J1(ma) S J0(mr) dm,   tau_rz = p a Int J1(ma) T J1(mr) dm.
        Private Sub KernelAt(ByVal m As Double, ByVal L As Integer, ByVal zeta As Double, ByVal k() As Double)
            Dim i As Integer, r As Integer, c As Integer, nb As Integer
            Dim dof(4) As Integer
            Array.Clear(KG, 0, KG.Length) : Array.Clear(RHS, 0, RHS.Length)
            For i = 1 To NL
                nb = If(i < NL, 4, 2)
                LayerStiffness(i, m, nb)
                If i = L Then Array.Copy(DI, DIL, DI.Length)
                dof(1) = DofU1(i) : dof(2) = DofW1(i) : dof(3) = DofU2(i) : dof(4) = DofW2(i)
                For r = 1 To nb
                    For c = 1 To nb
                        KG(dof(r), dof(c)) += KE(r, c)
                    Next
                Next
                If i < NL AndAlso Spring(i) > 0 Then
                    KG(DofU2(i), DofU2(i)) += Spring(i) : KG(DofU1(i + 1), DofU1(i + 1)) += Spring(i)
                    KG(DofU2(i), DofU1(i + 1)) -= Spring(i) : KG(DofU1(i + 1), DofU2(i)) -= Spring(i)
                End If
            Next
            RHS(DofW1(1)) = 1
            SolveInPlace(KG, RHS, NDof)

            ' Basis coefficients of layer L from its face displacements, then the g-derivatives.
            nb = If(L < NL, 4, 2)
            Dim sc As Double = 2 * LG(L) * m
            Ed(1) = RHS(DofU1(L)) * sc : Ed(2) = RHS(DofW1(L)) * sc
            If nb = 4 Then Ed(3) = RHS(DofU2(L)) * sc : Ed(4) = RHS(DofW2(L)) * sc
            Basis(m * zeta, m * (LH(L) - zeta), nb)
            Dim g0 As Double = 0, g1 As Double = 0, g2 As Double = 0, g3 As Double = 0
            For c = 1 To nb
                Dim ac As Double = 0
                For r = 1 To nb
                    ac += DIL(c, r) * Ed(r)
                Next
                g0 += ac * BS(0, c) : g1 += ac * BS(1, c) : g2 += ac * BS(2, c) : g3 += ac * BS(3, c)
            Next
            Dim nu As Double = LNu(L)
            k(0) = nu * g3 + (1 - nu) * g1
            k(1) = nu * (g3 - g1)
            k(2) = g1
            k(3) = (1 - nu) * g3 - (2 - nu) * g1
            k(4) = nu * g2 + (1 - nu) * g0
        End Sub

        ' Love stress function of a layer in the Hankel domain (unknowns scaled by 1/m^3):
        '   phi = J0(mr) g(zeta),  g = sum c_k gamma_k(s) / m^3,  s = m zeta,  t = m h - s,
        '   gamma_1 = e^-s, gamma_2 = s e^-s, gamma_3 = e^-t, gamma_4 = t e^-t (half-space: 1, 2).
        ' With g0..g3 the s-derivatives of sum c_k gamma_k, the transforms (J1 for u and tau_rz,
        ' J0 for w and sigma_z) are
        '   2 G m U = g1,   2 G m W = (1 - 2 nu) g2 - 2 (1 - nu) g0,
        '   T = nu g2 + (1 - nu) g0,   S = (1 - nu) g3 - (2 - nu) g1.
        ' BS(n, k) = d^n gamma_k / ds^n.
        Private Sub Basis(ByVal s As Double, ByVal t As Double, ByVal nb As Integer)
            Dim es As Double = Math.Exp(-s)
            BS(0, 1) = es : BS(1, 1) = -es : BS(2, 1) = es : BS(3, 1) = -es
            BS(0, 2) = s * es : BS(1, 2) = (1 - s) * es : BS(2, 2) = (s - 2) * es : BS(3, 2) = (3 - s) * es
            If nb = 2 Then Exit Sub
            Dim et As Double = Math.Exp(-t)
            BS(0, 3) = et : BS(1, 3) = et : BS(2, 3) = et : BS(3, 3) = et
            BS(0, 4) = t * et : BS(1, 4) = (t - 1) * et : BS(2, 4) = (t - 2) * et : BS(3, 4) = (t - 3) * et
        End Sub

        ' Stiffness KE of layer i at m: forces on the layer (U top, W top, U bottom, W bottom; the
        ' half-space has only its top) from those displacements. DI turns 2 G m times the
        ' displacements into the basis coefficients.
        Private Sub LayerStiffness(ByVal i As Integer, ByVal m As Double, ByVal nb As Integer)
            Dim nu As Double = LNu(i), lam As Double = m * LH(i), sc As Double = 2 * LG(i) * m
            Dim r As Integer, c As Integer, face As Integer
            For face = 0 To nb \ 2 - 1
                If face = 0 Then Basis(0, lam, nb) Else Basis(lam, 0, nb)
                Dim sg As Double = If(face = 0, -1.0, 1.0)       ' outward normal -z on top, +z below
                For c = 1 To nb
                    DM(2 * face + 1, c) = BS(1, c)
                    DM(2 * face + 2, c) = (1 - 2 * nu) * BS(2, c) - 2 * (1 - nu) * BS(0, c)
                    FM(2 * face + 1, c) = sg * (nu * BS(2, c) + (1 - nu) * BS(0, c))
                    FM(2 * face + 2, c) = sg * ((1 - nu) * BS(3, c) - (2 - nu) * BS(1, c))
                Next
            Next
            Invert(DM, DI, nb)
            For r = 1 To nb
                For c = 1 To nb
                    Dim v As Double = 0
                    For q As Integer = 1 To nb
                        v += FM(r, q) * DI(q, c)
                    Next
                    KE(r, c) = sc * v
                Next
            Next
        End Sub

        ' B = inverse of A (1-based, n by n), Gauss-Jordan with partial pivoting. A is overwritten.
        Private Shared Sub Invert(ByVal A(,) As Double, ByVal B(,) As Double, ByVal n As Integer)
            Dim r As Integer, c As Integer, p As Integer, t As Double
            For r = 1 To n
                For c = 1 To n
                    B(r, c) = If(r = c, 1.0, 0.0)
                Next
            Next
            For c = 1 To n
                p = c
                For r = c + 1 To n
                    If Math.Abs(A(r, c)) > Math.Abs(A(p, c)) Then p = r
                Next
                If p <> c Then
                    For r = 1 To n
                        t = A(c, r) : A(c, r) = A(p, r) : A(p, r) = t
                        t = B(c, r) : B(c, r) = B(p, r) : B(p, r) = t
                    Next
                End If
                t = 1 / A(c, c)
                For r = 1 To n
                    A(c, r) *= t : B(c, r) *= t
                Next
                For r = 1 To n
                    If r = c OrElse A(r, c) = 0 Then Continue For
                    t = A(r, c)
                    For p = 1 To n
                        A(r, p) -= t * A(c, p) : B(r, p) -= t * B(c, p)
                    Next
                Next
            Next
        End Sub

        ' Solves A x = b (0-based, n by n) by Gaussian elimination with partial pivoting; x
        ' replaces b and A is overwritten.
        Private Shared Sub SolveInPlace(ByVal A(,) As Double, ByVal b() As Double, ByVal n As Integer)
            Dim r As Integer, c As Integer, p As Integer, t As Double
            For c = 0 To n - 1
                p = c
                For r = c + 1 To n - 1
                    If Math.Abs(A(r, c)) > Math.Abs(A(p, c)) Then p = r
                Next
                If p <> c Then
                    For r = c To n - 1
                        t = A(c, r) : A(c, r) = A(p, r) : A(p, r) = t
                    Next
                    t = b(c) : b(c) = b(p) : b(p) = t
                End If
                For r = c + 1 To n - 1
                    If A(r, c) = 0 Then Continue For
                    t = A(r, c) / A(c, c)
                    For p = c + 1 To n - 1
                        A(r, p) -= t * A(c, p)
                    Next
                    b(r) -= t * b(c)
                Next
            Next
            For r = n - 1 To 0 Step -1
                t = b(r)
                For c = r + 1 To n - 1
                    t -= A(r, c) * b(c)
                Next
                b(r) = t / A(r, r)
            Next
        End Sub

        ' Bessel J0(x) and J1(x) / x for x >= 0: polynomials up to x = 3 and the asymptotic
        ' amplitude-phase forms beyond (Abramowitz and Stegun 9.4.1, 9.4.3, 9.4.4, 9.4.6;
        ' absolute error below 1e-7).
        Private Shared Sub Bessel01(ByVal x As Double, ByRef j0 As Double, ByRef j1x As Double)
            If x <= 3 Then
                Dim y As Double = x * x / 9
                j0 = 1 + y * (-2.2499997 + y * (1.2656208 + y * (-0.3163866 + y * (0.0444479 + y * (-0.0039444 + y * 0.00021)))))
                j1x = 0.5 + y * (-0.56249985 + y * (0.21093573 + y * (-0.03954289 + y * (0.00443319 + y * (-0.00031761 + y * 0.00001109)))))
            Else
                Dim t As Double = 3 / x, sq As Double = 1 / Math.Sqrt(x)
                Dim f0 As Double = 0.79788456 + t * (-0.00000077 + t * (-0.0055274 + t * (-0.00009512 + t * (0.00137237 + t * (-0.00072805 + t * 0.00014476)))))
                Dim p0 As Double = x - 0.78539816 + t * (-0.04166397 + t * (-0.00003954 + t * (0.00262573 + t * (-0.00054125 + t * (-0.00029333 + t * 0.00013558)))))
                Dim f1 As Double = 0.79788456 + t * (0.00000156 + t * (0.01659667 + t * (0.00017105 + t * (-0.00249511 + t * (0.00113653 - t * 0.00020033)))))
                Dim p1 As Double = x - 2.35619449 + t * (0.12499612 + t * (0.0000565 + t * (-0.00637879 + t * (0.00074348 + t * (0.00079824 - t * 0.00029166)))))
                j0 = sq * f0 * Math.Cos(p0)
                j1x = sq * f1 * Math.Cos(p1) / x
            End If
        End Sub

    End Class

End Namespace
