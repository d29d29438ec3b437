Imports FunctionDrawer
Imports FunctionDrawer.GUI
Imports FunctionDrawer.Parsing
Imports FunctionDrawer.Sets

''' <summary>The rules that the jobs rest on: the term parser, number sets, Sets.dat and the plane.</summary>
Public Class RuleTests
    ''' <summary>
    ''' With x = 3: ^ groups from the right (2^(3^2) = 64); / and - group from the left (8/4/2 = 1,
    ''' 10-4-3 = 3); * comes before +; and the minus sign applies to x before 1 is added (-3+1 =
    ''' -2).
    ''' </summary>
    <Theory>
    <InlineData("2+3*4", 14)>
    <InlineData("2^3^2", 64)>
    <InlineData("8/4/2", 1)>
    <InlineData("10-4-3", 3)>
    <InlineData("2*(3+4)", 14)>
    <InlineData("((1+2)*(3+1))^2", 144)>
    <InlineData("-x+1", -2)>
    <InlineData("2.5*x", 7.5)>
    <InlineData("log(e)*pi", Math.PI)>
    Public Sub TermsFollowPrecedenceBracketsAndNames(ByVal Term As String, ByVal Expected As Double)
        Dim Names As New Dictionary(Of String, Double) From {{"x", 3}, {"pi", Math.PI}, {"e", Math.E}}
        ' Names are looked up in the dictionary passed to GetValue. The result is compared to 10
        ' decimal places.
        Assert.Equal(Expected, New MathTerm(Term).GetValue(Names), 10)
    End Sub

    <Fact>
    Public Sub FunctionsTakeNestedCalls()
        ' The functions nest inside one another and take whole expressions, such as x*(1+1)/2, as
        ' their arguments.
        Assert.Equal(Math.Sin(Math.Cos(0.5)), New MathTerm("sin(cos(x))").GetValue(New Dictionary(Of String, Double) From {{"x", 0.5}}), 10)
        Assert.Equal(Math.Atan(1) + Math.Asin(0.5), New MathTerm("atan(x*(1+1)/2)+asin(x/2)").GetValue(New Dictionary(Of String, Double) From {{"x", 1}}), 10)
    End Sub

    <Fact>
    Public Sub NameWithNoValueAndEmptyTermCannotBeEvaluated()
        ' A name missing from the dictionary must raise KeyNotFoundException. An empty term must
        ' raise ArgumentOutOfRangeException.
        Assert.Throws(Of KeyNotFoundException)(Function() New MathTerm("y+1").GetValue(New Dictionary(Of String, Double) From {{"x", 1}}))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New MathTerm("").GetValue(New Dictionary(Of String, Double)))
    End Sub

    <Fact>
    Public Sub StrayCharacterEndsTheParse()
        ' A parse that never ends would hold the test, so it runs beside it for a few seconds.
        Dim Parse As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() Assert.Throws(Of FormatException)(Function() New MathTerm("x)")))
        ' If the Throws check fails inside the task, Wait rethrows that failure. If the parse
        ' never ends, Wait returns False after 5 seconds.
        Assert.True(Parse.Wait(5000))
    End Sub

    <Fact>
    Public Sub NumberSetTextFormIsReadAndWrittenBack()
        ' Two ranges joined by & and two exclusions separated by ; must come back unchanged from
        ' ConvertToString.
        Dim Text As String = "Some=1|[-3;3]&]5;~[|0;2"
        Dim S As New NumberSet(Text)
        Assert.Equal("Some", S.Name)
        Assert.Equal(Text, S.ConvertToString())
        Assert.True(NumberSet.TryParse(Text))
    End Sub

    <Theory>
    <InlineData("R=0|]~;~[|", -2.5, True)>
    <InlineData("Z=1|]~;~[|", -2, True)>
    <InlineData("Z=1|]~;~[|", -2.5, False)>
    <InlineData("Z=1|]~;~[|", 3000000000.0, True)>
    <InlineData("N=2|]~;~[|", 3, True)>
    <InlineData("N=2|]~;~[|", -3, False)>
    <InlineData("Open=0|]0;1]|", 0, False)>
    <InlineData("Open=0|]0;1]|", 1, True)>
    <InlineData("Closed=0|[0;1[|", 0, True)>
    <InlineData("Closed=0|[0;1[|", 1, False)>
    <InlineData("Without=0|]~;~[|0;4", 4, False)>
    <InlineData("Union=0|[0;1]&[2;3]|", 1.5, False)>
    <InlineData("Union=0|[0;1]&[2;3]|", 2.5, True)>
    Public Sub NumberSetContainsFollowsBaseEndsRangesAndExclusions(ByVal Text As String, ByVal Value As Double, ByVal Expected As Boolean)
        ' Per the rows above: base 0 admits -2.5; base 1 admits only whole numbers, including
        ' 3000000000, which is beyond Integer. Base 2 admits 3 but not -3. ] at the left end and [
        ' at the right end leave that end out. An excluded value is left out, and a union admits
        ' only values inside one of its ranges.
        Assert.Equal(Expected, New NumberSet(Text).Contains(Value))
    End Sub

    <Theory>
    <InlineData("No equals sign")>
    <InlineData("Missing=0|[0;1]")>
    <InlineData("Letters=0|[x;1]|")>
    <InlineData("Excluded=0|[0;1]|a")>
    Public Sub MalformedNumberSetIsRefused(ByVal Text As String)
        ' The constructor and TryParse must agree on every malformed text: no '=', no exclusions
        ' part, letters in a range and letters among the exclusions.
        Assert.Throws(Of ArgumentException)(Function() New NumberSet(Text))
        Assert.False(NumberSet.TryParse(Text))
    End Sub

    <Fact>
    Public Sub SetFileSkipsCommentsAndBrokenLinesAndIsWrittenBack()
        ' The file is read once so that it exists, and its contents can be saved here and restored
        ' in Finally.
        UI.Run(Sub()
                   Dim SetFile As String = IO.Path.Combine(app.StartupPath, "Sets.dat")
                   ' Creates the file as a start does, when no test has yet.
                   SetWorker.ReadSetFile()
                   Dim Kept As String = IO.File.ReadAllText(SetFile)
                   Try
                       ' A line starting with # and a line with an unfinished range are both
                       ' expected to be skipped, leaving only Half.
                       IO.File.WriteAllLines(SetFile, {"# a comment=0|]~;~[|", "Broken=0|[0;", "Half=0|[0;~[|"})
                       SetWorker.ReadSetFile()
                       Assert.Equal({"Half"}, SetWorker.DomainSets.Select(Function(S) S.Name))
                       SetWorker.DomainSets.Add(New NumberSet("Two=1|[0;2]|"))
                       SetWorker.WriteSetFile()
                       ' The file is written back from DomainSets in list order, without the
                       ' skipped lines.
                       Assert.Equal({"Half=0|[0;~[|", "Two=1|[0;2]|"}, IO.File.ReadAllLines(SetFile))
                   Finally
                       IO.File.WriteAllText(SetFile, Kept)
                       SetWorker.ReadSetFile()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub PlaneConvertsBetweenPixelsAndCoordinates()
        ' The expected pixels fit an origin at (200, 150) with 50 pixels per unit. For example,
        ' (2, 1) gives (200+2*50, 150-1*50) = (300, 100). After HResolution = 100, (2, 0) gives
        ' (200+2*100, 150) = (400, 150).
        Using P As New Plane(300, 400)
            Assert.Equal(New Point(300, 100), P.ToPoint(New COSPoint(2, 1)))
            Dim C As COSPoint = P.ToCOS(New Point(250, 175))
            Assert.Equal(1, C.X)
            Assert.Equal(-0.5, C.Y)
            P.HResolution = 100
            Assert.Equal(New Point(400, 150), P.ToPoint(New COSPoint(2, 0)))
        End Using
    End Sub
End Class
