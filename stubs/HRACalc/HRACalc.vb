' Stand-in for HRACalc, the health risk calculator, which cannot be had here. It reads the .hra
' input file that DICE writes, the concentration file named first on the GLC list, and the
' pollutant's unit risk and REL from the pollutant list, and writes <Output>\<Title><Scenario>Risk.csv
' with one row per receptor: a title line, a header line, then REC,GRP,NETID,X,Y,Conc and the
' cancer risk (RISK_SUM) or the chronic hazard index (RESP), by plain formulas:
'   cancer risk = Conc x unit risk x exposure duration / 70
'                 (x exposure frequency / 365 for a Worker, x the GLC adjustment factor when UseAdj is Y)
'   chronic hazard = Conc / chronic REL
' Usage: HRACalc.exe "input.hra"
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Xml.Linq

Module HRACalc

    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Function Main(args As String()) As Integer
        ' The input is read as XML, so a malformed file fails here as it would in the calculator.
        Dim Input = XDocument.Load(args(0))
        Dim Tag = Function(Name As String) If(Input.Descendants(Name).FirstOrDefault()?.Value, "").Trim()
        Dim Num = Function(s As String) Double.Parse(s, Inv)

        Dim GLCList = File.ReadAllLines(Tag("GLCList"))(0).Split(","c)
        Dim ConcFile = GLCList.First()
        Dim PolID = GLCList.Last().Trim()
        Dim Pollutants = File.ReadAllLines(Tag("PollutantList")).Select(Function(l) l.Split(","c)).ToList()
        Dim Pollutant = Pollutants.Single(Function(p) p(0).Trim() = PolID)
        Dim Column = Function(Name As String) Num(Pollutant(Array.IndexOf(Pollutants(0), Name)))

        Dim Cancer = Tag("Scenario") = "Cancer"
        Dim Factor As Double
        If Cancer Then
            Factor = Column("InhalationUnitRisk") * Num(Tag("ExposureDuration")) / 70
            If Tag("ReceptorType") = "Worker" Then Factor *= Num(Tag("WorkerExposureFrequency")) / 365
            If Tag("UseAdj") = "Y" Then Factor *= Num(Tag("GLCAdjustmentFactor"))
        Else
            Factor = 1 / Column("ChronicREL")
        End If

        Dim Out As New Text.StringBuilder
        Out.AppendLine("HRACalc stand-in " & Tag("Title") & " " & Tag("Scenario") & " " & Tag("ReceptorType") & " pollutant " & PolID)
        Out.AppendLine("REC,GRP,NETID,X,Y,Conc," & If(Cancer, "RISK_SUM", "RESP"))
        Dim Rec = 0
        For Each Line In File.ReadAllLines(ConcFile).Where(Function(l) Not l.StartsWith("*") AndAlso l.Trim() <> "")
            Rec += 1
            ' The plotfile layout: X, Y and the concentration in 14-character fields, then the
            ' rest of the receptor's fields with its group and network ID last.
            Dim Rest = Line.Substring(42).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim Conc = Num(Line.Substring(28, 14))
            Out.AppendLine(String.Join(",", Rec, Rest(Rest.Length - 2), Rest.Last(), Num(Line.Substring(0, 14)).ToString(Inv), Num(Line.Substring(14, 14)).ToString(Inv),
                                       Conc.ToString("R", Inv), (Conc * Factor).ToString("R", Inv)))
        Next
        File.WriteAllText(Path.Combine(Tag("Output"), Tag("Title") & Tag("Scenario") & "Risk.csv"), Out.ToString())
        Return 0
    End Function

End Module
