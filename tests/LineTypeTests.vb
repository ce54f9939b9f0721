Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Runs the Line Types checker against a drawing with three plain and two reference line types,
''' where only DASHED is allowed, and uses its Remove line type solver. A line in Model space uses
''' CENTER, which is why that type cannot be removed while HIDDEN can.
''' </summary>
Public Class LineTypeTests
    Private ReadOnly Standards As XElement =
        <CADCheckerOptions>
            <Options module="Line Types">
                <LineType name="DASHED" description="Dashed"/>
            </Options>
        </CADCheckerOptions>

    Private Function Drawing() As Autodesk.AutoCAD.DatabaseServices.Database
        Return OpenDrawing(<Drawing name="C:\P\1234\A-101.dwg">
                               <Linetype name="DASHED"/>
                               <Linetype name="HIDDEN"/>
                               <Linetype name="CENTER"/>
                               <Linetype name="SITE|HIDDEN"/>
                               <Linetype name="SITE|DASHED"/>
                               <Layout name="Model"><Line linetype="CENTER"/></Layout>
                           </Drawing>)
    End Function

    <Fact>
    Public Sub CheckFlagsUnlistedLineTypesAndRemoveLineTypeErasesOne()
        Dim db = Drawing()
        Dim checker = Loaded(Of CheckLineTypes)(Standards)
        Dim errors = RunCheck(checker, "Layout1")
        ' Each unlisted line type gives one error named after it, in table order.
        Assert.Equal({"Invalid line type - ""HIDDEN""", "Invalid line type - ""CENTER"""}, Definitions(errors))
        ' This checker reports a run with errors as Failed.
        Assert.Equal(CheckResult.Failed, LastResult)
        Assert.Equal({"Remove line type"}, errors(0).Solvers)

        checker.Solve(errors(0), "Remove line type")

        Assert.Equal(SolvedState.Solved, errors(0).Solved)
        ' The record is erased, so the rerun reports only CENTER.
        Assert.DoesNotContain("HIDDEN", NamesIn(db.LinetypeTableId))
        Assert.Equal({"Invalid line type - ""CENTER"""}, Definitions(RunCheck(checker, "Layout1")))
    End Sub

    <Fact>
    Public Sub RemovingALineTypeInUseFailsAndLeavesItInTheDrawing()
        Dim db = Drawing()
        Dim checker = Loaded(Of CheckLineTypes)(Standards)
        ' Index 1 is CENTER, the type the Model space line uses.
        Dim center = RunCheck(checker, "Layout1")(1)

        checker.Solve(center, "Remove line type")

        ' A type in use is refused: the error is marked Failed and its description gives the
        ' reason.
        Assert.Equal(SolvedState.Failed, center.Solved)
        Assert.Contains("Cannot remove line type  in use.", center.Description)
        Assert.Contains("CENTER", NamesIn(db.LinetypeTableId))
    End Sub

    <Fact>
    Public Sub ExternalReferenceLineTypesAreCheckedOnlyWithXRefsAndGetNoSolver()
        Drawing()
        Dim checker = Loaded(Of CheckLineTypes)(Standards)
        Dim errors = RunCheck(checker, "Layout1", xrefs:=True)

        ' A dependent name passes when the part after the bar is listed, so SITE|DASHED does.
        Dim site = errors.Where(Function(e) e.Definition.Contains("SITE|")).ToList()
        ' Only SITE|HIDDEN is added, because its part after the bar, HIDDEN, is not listed.
        Assert.Equal({"Invalid line type - ""SITE|HIDDEN"""}, Definitions(site))
        ' The description names the type and the reference separately.
        Assert.Equal("The line type ""HIDDEN"" on reference ""SITE"" is not valid.", site(0).Description)
        Assert.All(site, Sub(e) Assert.Empty(e.Solvers))
        ' Without xrefs the two SITE| types are not reported.
        Assert.Equal(2, RunCheck(checker, "Layout1").Count)
    End Sub

    <Fact>
    Public Sub MaximumAndCancelStopTheScanAfterTheErrorThatTriggersThem()
        Drawing()
        Dim checker = Loaded(Of CheckLineTypes)(Standards)
        Assert.Single(RunCheck(checker, "Layout1", maximum:=1))
        ' In this checker, maximum gives Aborted and cancel gives Cancelled, each after one error.
        Assert.Equal(CheckResult.Aborted, LastResult)
        Assert.Single(RunCheck(checker, "Layout1", cancel:=True))
        Assert.Equal(CheckResult.Cancelled, LastResult)
    End Sub
End Class
