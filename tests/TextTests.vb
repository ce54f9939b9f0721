Imports Autodesk.AutoCAD.DatabaseServices
Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Tests the text check and its solvers on one in-memory drawing. Each test opens the drawing with
''' Drawing, loads CheckTextDimensions with Standards, runs the check for one layout and compares
''' the error definitions in order. A model-space height passes when it equals a listed paper height
''' times a scale from the SCALE attribute of that layout's title block. Solvers are driven by
''' queued Answers, each filling in and closing the next dialog shown. Their effect is then read
''' back from the drawing's entities.
''' </summary>
Public Class TextTests
    ''' <summary>
    ''' With heights 2.5 and 3.5 and title block scales 1:50 and 1:100, model heights 125 (2.5 × 50)
    ''' and 350 (3.5 × 100) are accepted.
    ''' </summary>
    Private ReadOnly Standards As XElement =
        <CADCheckerOptions>
            <Options module="Title Block"><Names><Name>TB_A1</Name></Names></Options>
            <Options module="Text">
                <!-- An entry that is no number is skipped, by the check and by the height solver. -->
                <TextHeights><TextHeight>(none)</TextHeight><TextHeight>2.5</TextHeight><TextHeight>3.5</TextHeight></TextHeights>
                <TextWidths><TextWidth>1</TextWidth><TextWidth>0.8</TextWidth><TextWidth>w</TextWidth></TextWidths>
                <TextStyles><TextStyle>ROMANS</TextStyle><TextStyle>MISSING</TextStyle></TextStyles>
                <TextFonts><TextFont>arial</TextFont></TextFonts>
            </Options>
        </CADCheckerOptions>

    Private Function Drawing() As Database
        ' EntitiesOf("Model") returns these texts in this order. Entities 0 and 1 fit a scale,
        ' entity 2 breaks style, height and width, and entity 3 mixes a listed and an unlisted
        ' font and width. Layout1 and Layout3 have different SCALE texts.
        Return OpenDrawing(<Drawing name="C:\P\1234\A-101.dwg">
                               <TextStyle name="ROMANS"/>
                               <TextStyle name="OTHER"/>
                               <Block name="TB_A1"/>
                               <Layout name="Model">
                                   <DBText height="125" style="ROMANS">2.5 at 1:50</DBText>
                                   <DBText height="350" style="ROMANS">3.5 at 1:100</DBText>
                                   <DBText height="100" widthFactor="0.7" style="OTHER">wrong</DBText>
                                   <MText height="125" style="ROMANS">{\Farial|c0;\W0.8;x \Ftimes|c0;\W0.7;y}</MText>
                               </Layout>
                               <Layout name="Layout1">
                                   <BlockReference name="TB_A1"><Attribute tag="SCALE">1:50 1:100</Attribute></BlockReference>
                                   <DBText height="2.5" style="ROMANS">paper</DBText>
                                   <DBText height="125" style="ROMANS">paper, too high</DBText>
                               </Layout>
                               <Layout name="Layout3">
                                   <BlockReference name="TB_A1"><Attribute tag="SCALE">1:20 @ A1</Attribute></BlockReference>
                               </Layout>
                           </Drawing>)
    End Function

    <Fact>
    Public Sub CheckFlagsStylesHeightsWidthsAndFontsWithModelHeightsScaled()
        Drawing()
        ' The run covers model space and then the named layout, so Model errors come first and
        ' Layout1's own text comes last.
        Dim errors = RunCheck(Loaded(Of CheckTextDimensions)(Standards), "Layout1")
        ' 100 matches neither height at either scale. DBText widths print as written and MText
        ' widths with four decimals. Arial passes and times does not. Layout1's 125 is paper-space
        ' text, judged against 2.5 and 3.5 unscaled.
        Assert.Equal({"Invalid text style - OTHER", "Invalid text height - 100", "Invalid text width - 0.7",
                      "Invalid text width - 0.7000", "Invalid text font - times", "Invalid text height - 125"}, Definitions(errors))
        Assert.Equal({"ModelSpace", "ModelSpace", "ModelSpace", "ModelSpace", "ModelSpace", "Layout1"}, errors.Select(Function(e) e.Layout))
        Assert.All(errors, Sub(e) Assert.Equal("text", e.ErrorType))
        Assert.Equal({"Change Text Style"}, errors(0).Solvers)
        Assert.Equal({"Change Text Height"}, errors(1).Solvers)
        ' User1 holds the scales the height was measured against, joined by a comma. The
        ' paper-space error holds none.
        Assert.Equal("1:50,1:100", errors(1).User1)
        Assert.Equal({"Change Text Width"}, errors(2).Solvers)
        ' The font error has no solver, so it can only be reported.
        Assert.Empty(errors(4).Solvers)
        Assert.Null(errors(5).User1)
    End Sub

    <Fact>
    Public Sub ModelHeightsAreScaledOnlyWhenTheLayoutHasATitleBlock()
        Drawing()
        Dim checker = Loaded(Of CheckTextDimensions)(Standards)
        Dim unscaled = {"Invalid text height - 125", "Invalid text height - 350", "Invalid text height - 100"}
        ' This drawing has no Layout2, so no title block scale applies and the three model heights
        ' are judged as paper heights.
        Assert.Equal(unscaled, Definitions(RunCheck(checker, "Layout2")).Where(Function(d) d.Contains("height")).Take(3))
        ' Standards loaded again replace the title block names, so TB_A1 no longer counts.
        Dim other = New XElement(Standards)
        other.<Options>.<Names>.<Name>.Single().Value = "TB_B1"
        ' Loaded gives the same checker the new options, so no new instance is needed.
        Loaded(checker, other)
        Assert.Equal(unscaled, Definitions(RunCheck(checker, "Layout1")).Where(Function(d) d.Contains("height")).Take(3))
    End Sub

    <Fact>
    Public Sub TheMaximumAndCancelEndTheWholeScan()
        Drawing()
        Dim checker = Loaded(Of CheckTextDimensions)(Standards)
        ' maximum:=1 stops after the first error found anywhere in the run.
        Assert.Equal({"Invalid text style - OTHER"}, Definitions(RunCheck(checker, "Layout1", maximum:=1)))
        ' A cancelled run returns nothing, and LastResult tells it apart from a run that found no
        ' errors.
        Assert.Empty(RunCheck(checker, "Layout1", cancel:=True))
        Assert.Equal(CheckResult.Cancelled, LastResult)
    End Sub

    <Fact>
    Public Sub MTextWidthsAreReadAndWrittenWithAPointInAnyCulture()
        ' The culture is restored in Finally, so a failed assertion cannot leave German formatting
        ' for later tests.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            OpenDrawing(<Drawing name="C:\P\1234\A-101.dwg"><Layout name="Model"><MText>{\W0.8;x \W0.7;y}</MText></Layout></Drawing>)
            ' The * entries raise no height or style error here, leaving only the width check
            ' under test. 0,8 is written in the German form.
            Dim checker = Loaded(Of CheckTextDimensions)(
                <CADCheckerOptions><Options module="Text">
                                       <TextHeights><TextHeight>*</TextHeight></TextHeights>
                                       <TextWidths><TextWidth>0,8</TextWidth></TextWidths>
                                       <TextStyles><TextStyle>*</TextStyle></TextStyles>
                                   </Options></CADCheckerOptions>)
            Dim errors = RunCheck(checker, "Layout1")
            ' The MText's 0.8 matches the configured 0,8, while 0.7 is reported in the current
            ' culture with a comma.
            Assert.Equal({"Invalid text width - 0,7000"}, Definitions(errors))
            Using New Answers(Pick("0,8"))
                checker.Solve(errors(0), "Change Text Width")
            End Using
            ' The format code keeps a point whatever the culture, and only the unlisted width is
            ' rewritten.
            Assert.Equal("{\W0.8;x \W0.8;y}", CType(EntitiesOf("Model")(0), MText).Contents)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' Makes one Answers step that chooses a value in the solver's list and confirms it with the
    ''' Change button.
    ''' </summary>
    Private Function Pick(value As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of ComboBox)(f, "cmbTextValues").SelectedItem = value
                   Click(f, "btnChange")
               End Sub
    End Function

    <Fact>
    Public Sub EachLayoutScalesModelHeightsByItsOwnTitleBlock()
        ' Layout3's SCALE "1:20 @ A1": what is not a scale is skipped, by the check and by the solver.
        Drawing()
        Dim checker = Loaded(Of CheckTextDimensions)(Standards)
        Dim errors = RunCheck(checker, "Layout3")
        ' At 1:20 the accepted heights are 50 (2.5 × 20) and 70 (3.5 × 20), so both 125 and 350
        ' fail.
        Assert.Equal({"Invalid text height - 125", "Invalid text height - 350"}, Definitions(errors).Take(2))
        ' 70 is on offer only because the solver scales 3.5 by this layout's 1:20. Layout1's
        ' scales would give 175 or 350.
        Using New Answers(Pick("70"))
            checker.Solve(errors(0), "Change Text Height")
        End Using
        Assert.Equal(70, CType(EntitiesOf("Model")(0), DBText).Height)
    End Sub

    <Fact>
    Public Sub SolversWriteTheValuePickedAndTheErrorsGo()
        Drawing()
        Dim checker = Loaded(Of CheckTextDimensions)(Standards)
        Dim errors = RunCheck(checker, "Layout1")
        ' Answers are used in order, one per Solve: ROMANS for the style, 250 (2.5 × 100) for the
        ' height, then 1 and 0.8 for the DBText and MText widths.
        Using New Answers(Pick("ROMANS"), Pick("250"), Pick("1"), Pick("0.8"))
            checker.Solve(errors(0), "Change Text Style")
            checker.Solve(errors(1), "Change Text Height")
            checker.Solve(errors(2), "Change Text Width")
            checker.Solve(errors(3), "Change Text Width")
        End Using

        Assert.All(errors.Take(4), Sub(e) Assert.Equal(SolvedState.Solved, e.Solved))
        Dim text = CType(EntitiesOf("Model")(2), DBText)
        Assert.Equal({"ROMANS", "250", "1"}, {text.TextStyleName, text.Height.ToString, text.WidthFactor.ToString})
        ' Only the \W0.7 code changes; the font codes stay as they were.
        Assert.Equal("{\Farial|c0;\W0.8;x \Ftimes|c0;\W0.8;y}", CType(EntitiesOf("Model")(3), MText).Contents)
        ' The rerun keeps only the errors no solver touched: the font, which has no solver, and
        ' Layout1's paper text.
        Assert.Equal({"Invalid text font - times", "Invalid text height - 125"}, Definitions(RunCheck(checker, "Layout1")))
    End Sub

    <Fact>
    Public Sub AStyleTheDrawingLacksIsRefusedAndCancelChangesNothing()
        Drawing()
        Dim checker = Loaded(Of CheckTextDimensions)(Standards)
        Dim style = RunCheck(checker, "Layout1")(0)
        ' The first Solve uses two answers: picking MISSING and acknowledging the refusal. The
        ' second Solve uses the cancel. Left being 0 shows all three answers were used.
        Dim answers As New Answers(Pick("MISSING"), Acknowledge, Sub(f) Click(f, "btnCancel"))
        Using answers
            checker.Solve(style, "Change Text Style")
            checker.Solve(style, "Change Text Style")
        End Using
        Assert.Equal(0, answers.Left)
        ' Neither the refusal nor the cancel marks the error solved.
        Assert.Equal(SolvedState.Possible, style.Solved)
        Assert.Equal("OTHER", CType(EntitiesOf("Model")(2), DBText).TextStyleName)
    End Sub
End Class
