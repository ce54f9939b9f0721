Imports Autodesk.AutoCAD.DatabaseServices
Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Tests the title block check, its solvers and its report on a drawing from Drawing. Drawing's
''' parameters vary the SCALE text, the number of title blocks on Layout1 and the name of the second
''' sheet. The options tie TB_A1 to the layout name Sheet A, require DWGNO and TITLE, and compare
''' DWGNO with the drawing file name A-101. A viewport's scale is its view height divided by its
''' height, and it must be one of the scales in the SCALE attribute. Attribute reads values back
''' from Layout1 so solver effects can be asserted.
''' </summary>
Public Class TitleBlockTests
    Private ReadOnly Standards As XElement =
        <CADCheckerOptions>
            <Options module="Title Block">
                <Names><Name layoutname="Sheet A">TB_A1</Name></Names>
                <Attributes>
                    <Attribute description="Drawing number" required="Yes" matchName="Yes">DWGNO</Attribute>
                    <Attribute description="Title" required="Yes" matchName="No">TITLE</Attribute>
                    <Attribute description="Drawn by" required="No" matchName="No">DRAWN</Attribute>
                    <!-- The same attribute again in another case is one attribute to the check. -->
                    <Attribute description="Title again" required="No" matchName="No">Title</Attribute>
                </Attributes>
            </Options>
            <TitleBlockValues>
                <TitleBlockValue tag="Drawing Number" value="DWGNO"/>
                <TitleBlockValue tag="Checked By" value="CHECKED"/>
            </TitleBlockValues>
        </CADCheckerOptions>

    ''' <summary>Layout1 and SHEET carry the same title block, with their own values and viewports.</summary>
    Private Function Drawing(Optional scale As String = "1:50 1:100", Optional blocks As Integer = 1, Optional sheet As String = "Sheet A") As Database
        ' Layout1's viewports give 10000 / 200 = 1:50, 2000 / 100 = 1:20 and 3333 / 100 = 1:33.33.
        ' The sheet's viewport gives 10002 / 200 = 1:50.01.
        Return OpenDrawing(<Drawing name="C:\P\1234\A-101.dwg">
                               <Block name="TB_A1"/>
                               <Layout name="Layout1">
                                   <%= From i In Enumerable.Range(1, blocks) Select
                                       <BlockReference name="TB_A1">
                                           <Attribute tag="DWGNO">A-100</Attribute>
                                           <Attribute tag="TITLE"></Attribute>
                                           <Attribute tag="DRAWN"></Attribute>
                                           <Attribute tag="SCALE"><%= scale %></Attribute>
                                       </BlockReference> %>
                                   <Viewport height="200" viewHeight="10000"/>
                                   <Viewport height="100" viewHeight="2000"/>
                                   <Viewport height="100" viewHeight="3333"/>
                               </Layout>
                               <Layout name="Layout2"/>
                               <Layout name=<%= sheet %>>
                                   <BlockReference name="TB_A1">
                                       <Attribute tag="DWGNO">A-101</Attribute>
                                       <Attribute tag="TITLE"></Attribute>
                                       <Attribute tag="SCALE">1:50</Attribute>
                                   </BlockReference>
                                   <Viewport height="200" viewHeight="10002"/>
                               </Layout>
                           </Drawing>)
    End Function

    ''' <summary>
    ''' Looks only at the first block reference on Layout1, so with several title blocks the later
    ''' copies are never read.
    ''' </summary>
    Private Function Attribute(tag As String) As AttributeReference
        Using tr = HostApplicationServices.WorkingDatabase.TransactionManager.StartTransaction()
            Dim br = EntitiesOf("Layout1").OfType(Of BlockReference).First()
            Return br.AttributeCollection.Cast(Of ObjectId).Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), AttributeReference)).First(Function(a) a.Tag = tag)
        End Using
    End Function

    <Fact>
    Public Sub CheckReportsAttributesTheDrawingNameAndViewportScales()
        Drawing()
        Dim errors = RunCheck(Loaded(Of CheckTitleBlock)(Standards), "Layout1")
        ' Layout1 is not the Sheet A the options name, and its DWGNO A-100 differs from the file
        ' name A-101. DRAWN is not required, so only TITLE is reported empty. 1:50 is listed, 1:20
        ' is a whole scale missing from SCALE, and 1:33.33 is reported as 1:33 under a message of
        ' its own.
        Assert.Equal({"Incorrect layout name - Layout1", "Drawing Name not matching attribute.", "Attribute value not set - TITLE",
                      "Viewport scale not listed 1:20", "Invalid viewport scale found 1:33"}, Definitions(errors))
        Assert.Equal(CheckResult.HasErrors, LastResult)
        Assert.Equal({"Rename Layout"}, errors(0).Solvers)
        Assert.Equal({"Set Filename Value"}, errors(1).Solvers)
        Assert.Equal({"Set Attribute Value"}, errors(2).Solvers)
        ' User1 holds the SCALE attribute text unchanged.
        Assert.Equal("1:50 1:100", errors(3).User1)
    End Sub

    <Fact>
    Public Sub EachLayoutIsCheckedByItsOwnTitleBlockAndViewports()
        ' Sheet A's viewport at 1:50.01 is taken as the listed 1:50; the attribute error keeps HasErrors.
        Drawing()
        ' Sheet A matches both the configured layout name and the drawing number A-101, so only
        ' the empty TITLE is left.
        Assert.Equal({"Attribute value not set - TITLE"}, Definitions(RunCheck(Loaded(Of CheckTitleBlock)(Standards), "Sheet A")))
        Assert.Equal(CheckResult.HasErrors, LastResult)
    End Sub

    <Fact>
    Public Sub TheNumberOfTitleBlocksAndTheScaleTextDecideWhatIsChecked()
        Drawing()
        Dim checker = Loaded(Of CheckTitleBlock)(Standards)
        ' Layout2 has no block reference, and the error carries that layout's name.
        Dim missing = RunCheck(checker, "Layout2").Single()
        Assert.Equal("Title block not found", missing.Definition)
        Assert.Equal("Layout2", missing.Layout)

        Drawing(blocks:=2)
        ' With two title blocks, that is the only error; attributes and viewports go unchecked.
        Assert.Equal({"Multiple Title blocks"}, Definitions(RunCheck(checker, "Layout1")))

        Drawing(scale:="")
        Dim blank = RunCheck(checker, "Layout1")
        ' An empty SCALE is reported last and has no solver.
        Assert.Equal("Scale value not set.", blank.Last().Definition)
        Assert.Null(blank.Last().Solvers)

        Drawing(scale:="As Shown")
        ' With As Shown as the scale text, no viewport error is raised, though 1:20 and 1:33.33
        ' fail otherwise.
        Assert.DoesNotContain(RunCheck(checker, "Layout1"), Function(e) e.Definition.Contains("viewport"))
    End Sub

    <Fact>
    Public Sub SolversSetTheAttributesTheViewportScaleAndTheLayoutName()
        ' Two spaces in the SCALE text make no empty scale in the dialog.
        Dim db = Drawing(scale:="1:50  1:100", sheet:="Sheet B")
        Dim checker = Loaded(Of CheckTitleBlock)(Standards)
        Dim errors = RunCheck(checker, "Layout1")
        Dim rename = errors(0)
        ' The rename is solved last, so the assertions below can still find Layout1 by name.
        errors.RemoveAt(0)

        ' This solver shows no dialog; it writes the file name without folder or extension, A-101,
        ' into DWGNO.
        checker.Solve(errors(0), "Set Filename Value")
        Using New Answers(Sub(f)
                              AllControls(f).OfType(Of TextBox).First().Text = "Ground floor"
                              ClickText(f, "OK")
                          End Sub)
            checker.Solve(errors(1), "Set Attribute Value")
        End Using
        Dim dialog As Form = Nothing
        Using New Answers(Sub(f)
                              dialog = f
                              ' Index 1 is 1:100, so the 100-high viewport gets view height 100 ×
                              ' 100 = 10000.
                              Find(Of ComboBox)(f, "cmbScales").SelectedIndex = 1
                              Click(f, "btnChange")
                          End Sub)
            checker.Solve(errors(2), "Change Viewport Size")
        End Using
        ' The dialog is disposed once the solver is done with it.
        Assert.True(dialog.IsDisposed)

        Assert.All(errors.Take(3), Sub(e) Assert.Equal(SolvedState.Solved, e.Solved))
        Assert.Equal("A-101", Attribute("DWGNO").TextString)
        Assert.Equal("Ground floor", Attribute("TITLE").TextString)
        Assert.Equal(10000, EntitiesOf("Layout1").OfType(Of Viewport)().ElementAt(1).ViewHeight)

        checker.Solve(rename, "Rename Layout")
        Assert.Equal(SolvedState.Solved, rename.Solved)
        ' After the rename, Layout1 is Sheet A with DWGNO and TITLE set and its middle viewport at
        ' 1:100. Only the 1:33.33 viewport is still reported.
        Assert.Equal({"Invalid viewport scale found 1:33"}, Definitions(RunCheck(checker, "Sheet A")))
    End Sub

    <Fact>
    Public Sub CancelledSolverDialogsLeaveTheDrawingAsItWas()
        Drawing()
        Dim checker = Loaded(Of CheckTitleBlock)(Standards)
        Dim errors = RunCheck(checker, "Layout1")
        ' The attribute dialog is closed by its Cancel text and the scale dialog by btnCancel.
        Using New Answers(Sub(f) ClickText(f, "Cancel"), Sub(f) Click(f, "btnCancel"))
            checker.Solve(errors(2), "Set Attribute Value")
            checker.Solve(errors(3), "Change Viewport Size")
        End Using
        ' A cancelled dialog leaves the error Possible, TITLE empty and the 1:20 viewport at view
        ' height 2000.
        Assert.Equal(SolvedState.Possible, errors(2).Solved)
        Assert.Equal("", Attribute("TITLE").TextString)
        Assert.Equal(2000, EntitiesOf("Layout1").OfType(Of Viewport)().ElementAt(1).ViewHeight)
    End Sub

    <Fact>
    Public Sub ReportGivesAnAttribForEachConfiguredValueOnTheTitleBlock()
        Drawing()
        ' Only Drawing Number appears, with the title block's DWGNO value A-100. No attribute on
        ' the block answers to the configured CHECKED.
        Dim report = Loaded(Of CheckTitleBlock)(Standards).Report(New CheckOptions With {.Layout = "Layout1"}, New XDocument(Standards), "", "")
        Assert.Equal(<Report><Attrib TitleTag="Drawing Number" TitleValue="A-100"/></Report>.ToString(), report.ToString())
    End Sub
End Class
