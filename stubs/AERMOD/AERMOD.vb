' Stand-in for AERMOD, the dispersion model, which cannot be had here. Started with no arguments,
' it reads AERMOD.inp from its working directory and writes AERMOD.out there, and the annual
' plotfile named on OU PLOTFILE. It reads the stack (SRCPARAM), any building lines (BUILDHGT),
' the polar receptor networks (GRIDPOLR), the flagpole height (CO FLAGPOLE and GRIDPOLR FLAG) and
' the met files (ME SURFFILE and PROFFILE), and computes each receptor's annual concentration for
' the source's emission rate with a plain sector-averaged Gaussian formula: neutral stability,
' a 3 m/s wind blowing equally often from each of 16 sectors, and ground reflection.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions

Module AERMOD

    Class Network
        Public Id As String
        Public X0, Y0 As Double
        Public Distances As New List(Of Double)
        Public Directions As New List(Of Double)
        ' Flagpole heights by direction row (1-based), one per distance.
        Public Flags As New Dictionary(Of Integer, List(Of Double))
    End Class

    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Function Num(s As String) As Double
        Return Double.Parse(s, Inv)
    End Function

    ''' <summary>Annual concentration (ug/m3) at distance x (m) of a receptor at height z (m).</summary>
    Function Concentration(Q As Double, H As Double, x As Double, z As Double) As Double
        x = Math.Max(x, 1)
        Const U As Double = 3
        Dim SigmaZ = 0.06 * x / Math.Sqrt(1 + 0.0015 * x)
        Dim Vertical = Math.Exp(-(H - z) ^ 2 / (2 * SigmaZ ^ 2)) + Math.Exp(-(H + z) ^ 2 / (2 * SigmaZ ^ 2))
        ' Each of 16 sectors (2 pi x / 16 wide at x) holds the plume 1/16 of the year.
        Return 1000000.0 * Q * (1 / 16) * Math.Sqrt(2 / Math.PI) / (SigmaZ * U * (2 * Math.PI * x / 16)) * Vertical / 2
    End Function

    Function Main() As Integer
        Dim Out As New Text.StringBuilder
        Out.AppendLine("AERMOD stand-in")
        Dim Result = Run(Out)
        File.WriteAllText("AERMOD.out", Out.ToString())
        Return Result
    End Function

    Function Run(Out As Text.StringBuilder) As Integer
        If Not File.Exists("AERMOD.inp") Then
            Out.AppendLine("*** ERROR: AERMOD.inp not found")
            Return 1
        End If
        Dim Title = "", PlotFile = "", SurfFile = "", ProfFile = ""
        Dim Q, H As Double
        Dim HaveSource = False
        Dim DefaultFlag As Double = 0
        Dim BuildingHeights As New List(Of Double)
        Dim Networks As New List(Of Network)
        Dim Started As New HashSet(Of String)
        Dim Pathway = ""
        For Each Raw In File.ReadAllLines("AERMOD.inp")
            If Raw.TrimStart().StartsWith("**") OrElse Raw.Trim() = "" Then Continue For
            ' Words, with a quoted path kept whole.
            Dim Words = Regex.Matches(Raw, """[^""]*""|\S+").Cast(Of Match).Select(Function(m) m.Value.Trim(""""c)).ToList()
            If Raw.Length > 1 AndAlso Raw(0) <> " "c Then
                Pathway = Words(0)
                Words.RemoveAt(0)
            End If
            If Words.Count = 0 Then Continue For
            Dim Keyword = Words(0)
            Dim Args = Words.Skip(1).ToList()
            If Keyword = "STARTING" Then Started.Add(Pathway)
            Select Case Pathway & " " & Keyword
                Case "CO TITLEONE"
                    Title = Raw.Substring(Raw.IndexOf("TITLEONE") + 8).Trim()
                Case "CO FLAGPOLE"
                    DefaultFlag = Num(Args(0))
                Case "SO SRCPARAM"
                    Q = Num(Args(1))
                    H = Num(Args(2))
                    HaveSource = True
                Case "SO BUILDHGT"
                    BuildingHeights.AddRange(Args.Skip(1).Select(AddressOf Num))
                Case "RE GRIDPOLR"
                    Dim Id = Args(0)
                    Dim n = Networks.LastOrDefault()
                    Select Case Args(1)
                        Case "STA"
                            Networks.Add(New Network With {.Id = Id})
                        Case "ORIG"
                            n.X0 = Num(Args(2))
                            n.Y0 = Num(Args(3))
                        Case "DIST"
                            n.Distances.AddRange(Args.Skip(2).Select(AddressOf Num))
                        Case "GDIR"
                            For i = 0 To CInt(Num(Args(2))) - 1
                                n.Directions.Add(Num(Args(3)) + i * Num(Args(4)))
                            Next
                        Case "FLAG"
                            n.Flags(CInt(Num(Args(2)))) = Args.Skip(3).Select(AddressOf Num).ToList()
                    End Select
                Case "ME SURFFILE"
                    SurfFile = Args(0)
                Case "ME PROFFILE"
                    ProfFile = Args(0)
                Case "OU PLOTFILE"
                    PlotFile = Args(Args.Count - 2)
            End Select
        Next

        Out.AppendLine("TITLE: " & Title)
        For Each p In {"CO", "SO", "RE", "ME", "OU"}
            If Not Started.Contains(p) Then
                Out.AppendLine("*** ERROR: the " & p & " pathway is missing")
                Return 1
            End If
        Next
        For Each Met In {SurfFile, ProfFile}
            If Not File.Exists(Met) Then
                Out.AppendLine("*** ERROR: met file not found: " & Met)
                Return 1
            End If
        Next
        If Not HaveSource OrElse PlotFile = "" Then
            Out.AppendLine("*** ERROR: no SRCPARAM or no OU PLOTFILE")
            Return 1
        End If

        Dim Rows As New List(Of String)
        Dim Highest As Double = 0
        For Each n In Networks
            For d = 0 To n.Directions.Count - 1
                For k = 0 To n.Distances.Count - 1
                    Dim Flag = If(n.Flags.ContainsKey(d + 1), n.Flags(d + 1)(k), DefaultFlag)
                    Dim Angle = n.Directions(d) * Math.PI / 180
                    Dim Dist = n.Distances(k)
                    ' Downwash: a building in the receptor's 10-degree sector lowers the plume by
                    ' half the building's height.
                    Dim Release = H
                    If BuildingHeights.Count = 36 Then
                        Release = Math.Max(0, H - BuildingHeights((CInt(Math.Round(n.Directions(d) / 10)) + 35) Mod 36) / 2)
                    End If
                    Dim C = Concentration(Q, Release, Dist, Flag)
                    Highest = Math.Max(Highest, C)
                    Rows.Add(String.Format(Inv, "{0,14:F5}{1,14:F5}{2,14:0.00000E+00}{3,9:F2}{4,9:F2}{5,9:F2}{6,8}{7,10}{8,10}",
                                           n.X0 + Dist * Math.Sin(Angle), n.Y0 + Dist * Math.Cos(Angle), C, 0, 0, Flag, "ANNUAL", "STK01", n.Id))
                Next
            Next
        Next

        Dim Header = {"* AERMOD stand-in: " & Title,
                      "* annual concentrations (ug/m3) for the emission rate on SRCPARAM",
                      "* surface met: " & SurfFile,
                      "* profile met: " & ProfFile,
                      "* source group: STK01",
                      "* receptors: " & Rows.Count,
                      "*             X             Y          CONC    ZELEV    ZHILL    ZFLAG     AVE     GROUP    NET ID",
                      "* ------------------------------------------------------------------------------------------------"}
        File.WriteAllLines(PlotFile, Header.Concat(Rows))
        Out.AppendLine("RECEPTORS: " & Rows.Count)
        Out.AppendLine("HIGHEST ANNUAL CONCENTRATION: " & Highest.ToString("0.00000E+00", Inv))
        Return 0
    End Function

End Module
