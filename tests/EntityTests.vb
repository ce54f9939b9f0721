Imports Autodesk.AutoCAD.DatabaseServices
Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Runs the Entities checker against one built drawing and checks the errors it reports, the layout
''' each error is reported on, the solvers offered and the result it returns. Standards builds the
''' rules: lines on A-WALL* or b-*, text on A-TEXT*, colour and line type ByLayer, and block
''' contents checked unless blocks is False. Each test calls Drawing first, because RunCheck and
''' EntitiesOf work on the drawing it opens as the working database. Errors come in scan order,
''' Model space first and then the layout asked for, and the line in Layout2 appears in no list.
''' </summary>
Public Class EntityTests
    ''' <summary>
    ''' The blocks flag is written into checkblocks as True or False, so one rule set serves the
    ''' runs with and without block contents.
    ''' </summary>
    Private Function Standards(Optional blocks As Boolean = True) As XElement
        Return <CADCheckerOptions>
                   <Options module="Entities">
                       <Settings colourbylayer="True" linetypebylayer="True" checkblocks=<%= blocks.ToString %>>
                           <EntityData user="LINE" layer="A-WALL*"/>
                           <EntityData user="TEXT" layer="A-TEXT*"/>
                           <EntityData user="LINE" layer="b-*"/>
                       </Settings>
                   </Options>
                   <EntityValues>
                       <EntityValue acentity="AcDbLine" code="LINE" user="LINE" type="Line" VisibleName="Line"/>
                       <EntityValue acentity="AcDbText" code="TEXT" user="TEXT" type="Text" VisibleName="Text"/>
                   </EntityValues>
               </CADCheckerOptions>
    End Function

    ''' <summary>
    ''' The tests rely on these names: LOCKED refuses edits, the SITE| names belong to an external
    ''' reference, and a-wall3 differs from A-WALL* only in case.
    ''' </summary>
    Private Function Drawing() As Database
        Return OpenDrawing(<Drawing name="C:\P\1234\A-101.dwg">
                               <Layer name="A-WALL"/>
                               <Layer name="A-WALL2"/>
                               <Layer name="LOCKED" locked="True"/>
                               <Layer name="SITE|A-WALL5"/>
                               <Layer name="SITE|A-WALL2"/>
                               <Layer name="a-wall3"/>
                               <Block name="DOOR"><Line layer="X-DOOR" color="2"/></Block>
                               <Block name="SITE|PLAN"><Line layer="SITE|X"/></Block>
                               <Layout name="Model">
                                   <Line layer="A-WALL" color="1" linetype="DASHED"/>
                                   <Line layer="A-TEXT"/>
                                   <Circle layer="A-TEXT"/>
                                   <DBText layer="0"/>
                                   <BlockReference name="DOOR"/>
                                   <BlockReference name="SITE|PLAN"/>
                                   <Line layer="B-CORE"/>
                               </Layout>
                               <Layout name="Layout1">
                                   <Line layer="A-WALL" color="0"/>
                                   <Line layer="LOCKED" color="1"/>
                               </Layout>
                               <Layout name="Layout2"><Line layer="A-WALL" color="3"/></Layout>
                           </Drawing>)
    End Function

    <Fact>
    Public Sub CheckFlagsColourLineTypeAndLayerInModelSpaceTheLayoutAndBlocks()
        ' The rule typed in lower case, b-*, lets the line on B-CORE pass.
        Drawing()
        ' Only Model space and Layout1 are scanned. Model gives five errors: colour 1 and DASHED
        ' on the A-WALL line, the line on A-TEXT, and colour 2 and layer X-DOOR on the DOOR
        ' block's line. Layout1 gives three: colour 0 shown as BYBLOCK, and the LOCKED line's
        ' colour 1 and layer.
        Dim errors = RunCheck(Loaded(Of CheckEntities)(Standards()), "Layout1")
        Assert.Equal({"Colour not ByLayer - 1", "LineType not ByLayer", "LINE On wrong layer",
                      "Colour not ByLayer - 2", "LINE On wrong layer",
                      "Colour not ByLayer - BYBLOCK", "Colour not ByLayer - 1", "LINE On wrong layer"}, Definitions(errors))
        ' The block's errors count as Model, where DOOR is inserted.
        Assert.Equal({"Model", "Model", "Model", "Model", "Model", "Layout1", "Layout1", "Layout1"}, errors.Select(Function(e) e.Layout))
        ' Each kind of error offers one solver, and the tests below pass exactly these names to
        ' Solve.
        Assert.Equal({"Set Colour to ByLayer"}, errors(0).Solvers)
        Assert.Equal({"Set LineType to ByLayer"}, errors(1).Solvers)
        Assert.Equal({"Set Correct Layer"}, errors(2).Solvers)
        ' A run that found errors still returns Continue here.
        Assert.Equal(CheckResult.Continue, LastResult)
    End Sub

    <Fact>
    Public Sub BlockContentsAreCheckedOnlyWithCheckBlocksAndExternalOnesOnlyWithXRefs()
        Drawing()
        ' Without checkblocks the DOOR block's two errors drop out, so 6 of the 8 remain.
        Assert.Equal(6, RunCheck(Loaded(Of CheckEntities)(Standards(blocks:=False)), "Layout1").Count)
        ' With blocks and xrefs on, the SITE|PLAN line comes right after the DOOR errors, at index
        ' 5. It has no colour, so its layer is its only error.
        Dim site = RunCheck(Loaded(Of CheckEntities)(Standards()), "Layout1", xrefs:=True)(5)
        ' The layer is named by the part after the bar, and the reference by the part before it.
        Assert.Equal("LINE is  on the layer : 'X' on XREF 'SITE'", site.Description)
        Assert.Empty(site.Solvers)
    End Sub

    <Fact>
    Public Sub MaximumAndCancelEndTheScan()
        Drawing()
        Dim checker = Loaded(Of CheckEntities)(Standards())
        ' With maximum 1 the scan stops at the first error and returns Maximum.
        Assert.Single(RunCheck(checker, "Layout1", maximum:=1))
        Assert.Equal(CheckResult.Maximum, LastResult)
        ' The same checker is reused; with cancel set, the first error is still recorded before
        ' the scan ends.
        Assert.Single(RunCheck(checker, "Layout1", cancel:=True))
        Assert.Equal(CheckResult.Cancel, LastResult)
    End Sub

    <Fact>
    Public Sub SolversSetColourAndLineTypeByLayerAndMoveToAnAllowedLayer()
        Drawing()
        Dim checker = Loaded(Of CheckEntities)(Standards(blocks:=False))
        ' Without blocks the errors are, in order: 0 and 1, colour and line type of the Model
        ' A-WALL line; 2, the Model line on A-TEXT; 3, the BYBLOCK colour in Layout1; 4 and 5,
        ' colour and layer of the LOCKED line.
        Dim errors = RunCheck(checker, "Layout1")
        checker.Solve(errors(1), "Set LineType to ByLayer")
        checker.Solve(errors(3), "Set Colour to ByLayer")
        ' The dialog offers the drawing's own layers that a rule matches in any case, each once.
        Dim dialog As Form = Nothing
        ' Solve returns only after this step has answered its modal rename dialog. The step keeps
        ' the form so that the test can check afterwards that it was disposed.
        Using New Answers(Sub(f)
                              dialog = f
                              Dim layers = Find(Of ComboBox)(f, "cmbDefinitions")
                              ' Only layers matched by the LINE rules are listed; A-TEXT, matched
                              ' only by the TEXT rule, is not, and neither are the SITE| layers.
                              Assert.Equal({"A-WALL", "A-WALL2", "a-wall3", "B-CORE"}, layers.Items.Cast(Of String))
                              layers.SelectedItem = "a-wall3"
                              Click(f, "btnChange")
                          End Sub)
            checker.Solve(errors(2), "Set Correct Layer")
        End Using

        Assert.All({errors(1), errors(2), errors(3)}, Sub(e) Assert.Equal(SolvedState.Solved, e.Solved))
        ' Model(1) is the line that stood on A-TEXT; it now has the chosen layer, in that layer's
        ' own case.
        Assert.Equal("a-wall3", EntitiesOf("Model")(1).Layer)
        Assert.True(dialog.IsDisposed)
        ' The rerun keeps the unsolved Model colour 1 and both errors of the LOCKED line; the
        ' three solved errors are gone.
        Assert.Equal({"Colour not ByLayer - 1", "Colour not ByLayer - 1", "LINE On wrong layer"}, Definitions(RunCheck(checker, "Layout1")))
    End Sub

    <Fact>
    Public Sub AFixThatTheDrawingRefusesLeavesTheEntityAndTheFixPossible()
        Drawing()
        Dim checker = Loaded(Of CheckEntities)(Standards(blocks:=False))
        Dim errors = RunCheck(checker, "Layout1")
        ' Index 4 is the colour error of the line on LOCKED.
        Dim locked = errors(4)
        checker.Solve(locked, "Set Colour to ByLayer")
        ' The locked layer makes the change fail, so the error stays Possible, its description
        ' gives the reason and the entity keeps colour 1.
        Assert.Equal(SolvedState.Possible, locked.Solved)
        Assert.Contains("locked layer", locked.Description)
        Assert.False(EntitiesOf("Layout1")(1).Color.IsByLayer)

        ' A name that was not offered is refused; an offered one typed with spaces around it is
        ' taken, and the locked layer then refuses the move.
        Dim answers As New Answers(Sub(f)
                                       SetText(f, "txtNewLayerName", "B-WALL")
                                       Click(f, "btnChange")
                                   End Sub, Acknowledge,
                                   Sub(f)
                                       SetText(f, "txtNewLayerName", " A-WALL2 ")
                                       Click(f, "btnChange")
                                   End Sub)
        ' The three steps answer in turn: the rename dialog with B-WALL, the message that refuses
        ' it, and the same dialog when it is shown again.
        Using answers
            checker.Solve(errors(5), "Set Correct Layer")
        End Using
        ' No step is left, so all three dialogs were answered; the line stays on LOCKED because
        ' the move was refused.
        Assert.Equal(0, answers.Left)
        Assert.Contains("locked layer", errors(5).Description)
        Assert.Equal("LOCKED", EntitiesOf("Layout1")(1).Layer)
    End Sub
End Class
