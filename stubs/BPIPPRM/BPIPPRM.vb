' Stand-in for BPIPPRM, the building downwash preprocessor, which cannot be had here. It reads the
' BPIP.inp that DICE writes (buildings with their tiers and corners, then the stacks) and writes,
' for each stack and for 36 wind directions 10 degrees apart, the building height, the building's
' width across the wind and length along it, and its offset from the stack along (XBADJ) and
' across (YBADJ) the wind, as the SO lines that DICE copies into AERMOD.inp.
' Usage: BPIPPRM.exe "input" "output" "summary"
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq

Module BPIPPRM

    Class Tier
        Public Height As Double
        Public Corners As New List(Of Double())
    End Class

    Function Main(args As String()) As Integer
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: BPIPPRM input output summary")
            Return 1
        End If
        Dim Lines = File.ReadAllLines(args(0))
        Dim Title = Lines(0).Trim().Trim("'"c)
        ' From the fifth line on the input is a stream of numbers and quoted names.
        Dim Tokens As New Queue(Of String)(String.Join(" ", Lines.Skip(4)).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries).Select(Function(t) t.Trim("'"c)))
        Dim Number = Function() Double.Parse(Tokens.Dequeue(), CultureInfo.InvariantCulture)

        Dim Tiers As New List(Of Tier)
        For b = 1 To CInt(Number())
            Tokens.Dequeue() ' building name
            Dim TierCount = CInt(Number())
            Number() ' base elevation
            For t = 1 To TierCount
                Dim tier As New Tier
                Dim CornerCount = CInt(Number())
                tier.Height = Number()
                For c = 1 To CornerCount
                    tier.Corners.Add({Number(), Number()})
                Next
                Tiers.Add(tier)
            Next
        Next

        Dim Output As New Text.StringBuilder
        Dim Summary As New Text.StringBuilder
        Summary.AppendLine("BPIPPRM stand-in: " & Title)
        Summary.AppendLine(Tiers.Count & " building tier(s)")
        ' The tallest tier stands for the building in every direction.
        Dim Tallest = Tiers.OrderByDescending(Function(t) t.Height).FirstOrDefault()
        For s = 1 To CInt(Number())
            Dim Id = Tokens.Dequeue()
            Number() ' base elevation
            Dim StackHeight = Number()
            Dim Stack = {Number(), Number()}
            Dim Values As New Dictionary(Of String, List(Of Double)) From {
                {"BUILDHGT", New List(Of Double)}, {"BUILDWID", New List(Of Double)}, {"BUILDLEN", New List(Of Double)},
                {"XBADJ", New List(Of Double)}, {"YBADJ", New List(Of Double)}}
            For d = 1 To 36
                ' The wind blows from this direction, clockwise from north: along the wind is
                ' (-sin, -cos), across it is (cos, -sin).
                Dim a = d * 10 * Math.PI / 180
                Dim Along = Function(p As Double()) -(p(0) - Stack(0)) * Math.Sin(a) - (p(1) - Stack(1)) * Math.Cos(a)
                Dim Across = Function(p As Double()) (p(0) - Stack(0)) * Math.Cos(a) - (p(1) - Stack(1)) * Math.Sin(a)
                If Tallest Is Nothing Then
                    For Each v In Values.Values
                        v.Add(0)
                    Next
                    Continue For
                End If
                Dim xs = Tallest.Corners.Select(Along).ToList()
                Dim ys = Tallest.Corners.Select(Across).ToList()
                Values("BUILDHGT").Add(Tallest.Height)
                Values("BUILDWID").Add(ys.Max() - ys.Min())
                Values("BUILDLEN").Add(xs.Max() - xs.Min())
                Values("XBADJ").Add(xs.Min())
                Values("YBADJ").Add((ys.Max() + ys.Min()) / 2)
            Next
            For Each kv In Values
                For i = 0 To 35 Step 6
                    Output.Append("     SO " & kv.Key.PadRight(8) & " " & Id.PadRight(8))
                    For Each v In kv.Value.Skip(i).Take(6)
                        Output.Append(v.ToString("0.00", CultureInfo.InvariantCulture).PadLeft(9))
                    Next
                    Output.AppendLine()
                Next
            Next
            Summary.AppendLine(String.Format(CultureInfo.InvariantCulture, "stack {0}, height {1} m, at ({2}, {3}): tallest building {4} m", Id, StackHeight, Stack(0), Stack(1), Values("BUILDHGT").Max()))
        Next
        File.WriteAllText(args(1), Output.ToString())
        File.WriteAllText(args(2), Summary.ToString())
        Return 0
    End Function

End Module
