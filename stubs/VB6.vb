' Stand-in for Microsoft.VisualBasic.Compatibility.VB6, the VB6 compatibility library of the .NET
' Framework. That assembly is neither on this machine nor served by a registry, and Mono has no
' implementation of it. Only the members the program calls are here, with the behaviour it needs:
' Format (VB6 rules), PixelsToTwipsX/Y, GetItemString, FixedLengthString, CheckBoxArray and
' RadioButtonArray. The members sit in a Module so that "VB6.Format" resolves both through
' "Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6" and "Imports Microsoft.VisualBasic.Compatibility".
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ' Named styles ("Fixed", "Short Date", ...) are left to Strings.Format.
        Private ReadOnly NamedStyles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "General Number", "Currency", "Fixed", "Standard", "Percent", "Scientific", "Yes/No", "True/False",
            "On/Off", "General Date", "Long Date", "Medium Date", "Short Date", "Long Time", "Medium Time", "Short Time"}

        ''' <summary>VB6 Format. A style with date tokens formats a date, and a number as an OLE
        ''' date (0 is 00:00:00). A numeric string is formatted as a number; any other string comes
        ''' back unchanged (a date string with a date style is formatted as a date).</summary>
        Public Function Format(ByVal Expression As Object, ByVal Style As String) As String
            If Expression Is Nothing OrElse TypeOf Expression Is DBNull Then Return ""
            Style = If(Style, "")
            If Style = "" OrElse NamedStyles.Contains(Style) Then Return Strings.Format(Expression, Style)
            Dim dateStyle As Boolean = IsDateStyle(Style)
            If TypeOf Expression Is String Then
                Dim s As String = CStr(Expression)
                If Information.IsNumeric(s) Then
                    Expression = CDbl(s)
                ElseIf dateStyle AndAlso Information.IsDate(s) Then
                    Expression = CDate(s)
                Else
                    Return s
                End If
            End If
            If dateStyle Then
                If TypeOf Expression Is Date Then Return FormatDate(CDate(Expression), Style)
                Return FormatDate(Date.FromOADate(CDbl(Expression)), Style)
            End If
            If TypeOf Expression Is Date Then Expression = CDate(Expression).ToOADate()
            If TypeOf Expression Is Boolean Then Expression = CDbl(Expression)
            Dim f As IFormattable = TryCast(Expression, IFormattable)
            If f IsNot Nothing Then Return f.ToString(Style, Nothing)
            Return Expression.ToString()
        End Function

        ' A token of a date style: "quoted text", \x, AM/PM, A/P, a run of one date letter, or any one character.
        Private ReadOnly DateToken As New Regex("""[^""]*""?|\\.?|am/pm|a/p|([dhmnsy])\1*|.", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Private Function IsDateStyle(ByVal style As String) As Boolean
            Return DateToken.Matches(style).Cast(Of Match)().Any(Function(m) m.Groups(1).Success)
        End Function

        ' Builds the text token by token with VB6 meanings: h/hh 24-hour unless AM/PM or A/P is in
        ' the style, n/nn minutes, m/mm minutes right after an hour token or right before a
        ' seconds token and otherwise the month, mmm/mmmm month names, d..dddd, y/yy/yyyy, s/ss.
        Private Function FormatDate(ByVal d As Date, ByVal style As String) As String
            Dim dtf As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
            Dim toks As List(Of String) = DateToken.Matches(style).Cast(Of Match)().Select(Function(m) m.Value).ToList()
            Dim twelve As Boolean = toks.Exists(Function(t) t.Length > 1 AndAlso t.Contains("/"))
            Dim sb As New StringBuilder()
            Dim lastTok As Char = " "c
            For k As Integer = 0 To toks.Count - 1
                Dim t As String = toks(k), n As Integer = t.Length, lc As Char = Char.ToLowerInvariant(t(0))
                Dim two As String = If(n > 1, "00", "0")
                Select Case If(n > 1 AndAlso lc = "a"c, ChrW(0), lc)
                    Case """"c : sb.Append(t.Trim(""""c))
                    Case "\"c : sb.Append(t.Substring(1))
                    Case ChrW(0) ' AM/PM or A/P, upper or lower case as written
                        Dim ap As String = If(d.Hour < 12, "AM", "PM").Substring(0, If(n = 3, 1, 2))
                        sb.Append(If(Char.IsLower(t(0)), ap.ToLowerInvariant(), ap))
                    Case "h"c : sb.Append(If(twelve, (d.Hour + 11) Mod 12 + 1, d.Hour).ToString(two))
                    Case "n"c : sb.Append(d.Minute.ToString(two))
                    Case "s"c : sb.Append(d.Second.ToString(two))
                    Case "d"c : sb.Append(If(n <= 2, d.Day.ToString(two), d.ToString(If(n = 3, "ddd", "dddd"))))
                    Case "y"c : sb.Append(If(n = 1, d.DayOfYear.ToString(), If(n <= 3, (d.Year Mod 100).ToString("00"), d.Year.ToString("0000"))))
                    Case "m"c
                        Dim nextTok As String = toks.Skip(k + 1).FirstOrDefault(Function(x) Char.IsLetter(x(0)))
                        If n >= 3 Then
                            sb.Append(d.ToString(If(n = 3, "MMM", "MMMM")))
                        ElseIf lastTok = "h"c OrElse (nextTok IsNot Nothing AndAlso Char.ToLowerInvariant(nextTok(0)) = "s"c) Then
                            sb.Append(d.Minute.ToString(two))
                        Else
                            sb.Append(d.Month.ToString(two))
                        End If
                    Case "/"c : sb.Append(dtf.DateSeparator)
                    Case ":"c : sb.Append(dtf.TimeSeparator)
                    Case Else : sb.Append(t)
                End Select
                If Char.IsLetter(lc) Then lastTok = lc
            Next
            Return sb.ToString()
        End Function

        Private _dpi As SizeF

        ' Screen dots per inch, read once; 96 if no display can be asked.
        Private Function ScreenDpi() As SizeF
            If _dpi.IsEmpty Then
                Try
                    Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero) : _dpi = New SizeF(g.DpiX, g.DpiY) : End Using
                Catch
                    _dpi = New SizeF(96, 96)
                End Try
            End If
            Return _dpi
        End Function

        ''' <summary>Pixels to twips (1440 per inch): 15 per pixel at 96 dpi.</summary>
        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * 1440 / ScreenDpi().Width
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * 1440 / ScreenDpi().Height
        End Function

        ''' <summary>Display text of item Index, "" when there is none (Index -1: no selection).</summary>
        Public Function GetItemString(ByVal LB As ListBox, ByVal Index As Integer) As String
            If Index < 0 OrElse Index >= LB.Items.Count Then Return ""
            Return LB.GetItemText(LB.Items(Index))
        End Function

    End Module

    ''' <summary>A string kept at a fixed length: padded with spaces or cut.</summary>
    Public Class FixedLengthString
        Private ReadOnly _length As Integer
        Private _value As String

        Public Sub New(ByVal MaxChars As Integer)
            _length = MaxChars : _value = New String(" "c, MaxChars)
        End Sub

        Public Property Value As String
            Get
                Return _value
            End Get
            Set(ByVal v As String)
                v = If(v, "")
                _value = If(v.Length >= _length, v.Substring(0, _length), v.PadRight(_length))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _value
        End Function
    End Class

    ''' <summary>Index to control and back, for the designer's control arrays. SetIndex hooks the
    ''' control's change event so that the array re-raises it with sender = the control.</summary>
    Public MustInherit Class ControlArrayBase(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _byIndex As New Dictionary(Of Short, T)
        Private ReadOnly _byControl As New Dictionary(Of T, Short)

        Protected Sub New(ByVal Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            If _byControl.ContainsKey(o) Then _byIndex.Remove(_byControl(o)) Else HookUp(o)
            _byControl(o) = Index
            _byIndex(Index) = o
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            Return _byControl(o)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return _byIndex(Index)
            End Get
        End Property

        Protected MustOverride Sub HookUp(ByVal o As T)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits ControlArrayBase(Of CheckBox)

        Public Event CheckStateChanged As EventHandler

        Private ReadOnly _last As New Dictionary(Of CheckBox, CheckState)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ' Mono's CheckBox raises only CheckedChanged when Checked is set, so both events are
        ' watched and the array's event is raised once for each change of CheckState.
        Protected Overrides Sub HookUp(ByVal o As CheckBox)
            _last(o) = o.CheckState
            AddHandler o.CheckedChanged, AddressOf OnChange
            AddHandler o.CheckStateChanged, AddressOf OnChange
        End Sub

        Private Sub OnChange(ByVal sender As Object, ByVal e As EventArgs)
            Dim o As CheckBox = DirectCast(sender, CheckBox)
            If _last(o) = o.CheckState Then Return
            _last(o) = o.CheckState
            RaiseEvent CheckStateChanged(sender, e)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits ControlArrayBase(Of RadioButton)

        Public Event CheckedChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUp(ByVal o As RadioButton)
            AddHandler o.CheckedChanged, Sub(sender, e) RaiseEvent CheckedChanged(sender, e)
        End Sub
    End Class

End Namespace
