Imports Autodesk.AutoCAD.DatabaseServices
Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Runs the Layers checker on drawings that hold only layers, then uses its solvers and reads the
''' layer table back. Each layer name is split into fixed-width fields, Discipline, Separator and a
''' four-character Element with a two-character alias after it, and each part is looked up in the
''' listed values. The mode given to Standards chooses which of the four alias rules is on. Layer 0
''' is listed as an exception and never appears among the errors.
''' </summary>
Public Class LayerTests
    ''' <summary>
    ''' Exactly one of the four settings is True: the one whose name equals mode.
    ''' </summary>
    Private Function Standards(mode As String) As XElement
        Return <CADCheckerOptions>
                   <Options module="Layers">
                       <Settings enforce=<%= (mode = "enforce").ToString %> validated=<%= (mode = "validated").ToString %>
                           notValidated=<%= (mode = "notValidated").ToString %> notAllowed=<%= (mode = "notAllowed").ToString %>/>
                       <FieldLayouts>
                           <FieldLayout FLName="Discipline" FLLength="1" FLType="Alpha Numeric" FLAlias="False" FLAliasLength="0"/>
                           <FieldLayout FLName="Separator" FLLength="1" FLType="Alpha Numeric" FLAlias="False" FLAliasLength="0"/>
                           <FieldLayout FLName="Element" FLLength="4" FLType="Alpha Numeric" FLAlias="True" FLAliasLength="2"/>
                       </FieldLayouts>
                       <FieldValueList>
                           <FieldValue FVValue="A" FVAlias="" FVDescription="Architecture" FVFieldDef="Discipline"/>
                           <FieldValue FVValue="C" FVAlias="" FVDescription="Civil" FVFieldDef="Discipline"/>
                           <FieldValue FVValue="-" FVAlias="" FVDescription="Separator" FVFieldDef="Separator"/>
                           <FieldValue FVValue="WALL" FVAlias="WL" FVDescription="Walls" FVFieldDef="Element"/>
                           <FieldValue FVValue="TEXT" FVAlias="TX" FVDescription="Text" FVFieldDef="Element"/>
                           <FieldValue FVValue="ROAD" FVAlias="RD" FVDescription="Roads" FVFieldDef="Element"/>
                       </FieldValueList>
                       <Exceptions><Exception>0</Exception></Exceptions>
                   </Options>
               </CADCheckerOptions>
    End Function

    ''' <summary>
    ''' Each name becomes a layer. Layer 0 is present as well, as the layer table read back in the
    ''' solver test shows.
    ''' </summary>
    Private Function Drawing(ParamArray layers As String()) As Database
        Return OpenDrawing(<Drawing name="C:\P\1234\A-101.dwg"><%= From l In layers Select <Layer name=<%= l %>/> %></Drawing>)
    End Function

    <Fact>
    Public Sub CheckMatchesEachFieldAgainstItsValuesAndSkipsExceptions()
        ' A-WALL and A-WALLWL pass. X-ROAD has no discipline X, A-WA does not fill the Element
        ' field, and A-WALLXX carries XX where WL belongs.
        Drawing("A-WALL", "X-ROAD", "A-WA", "A-WALLXX", "A-WALLWL")
        Dim errors = RunCheck(Loaded(Of CheckLayers)(Standards("validated")), "Layout1")
        Assert.Equal({"The layer name ""X-ROAD"" is not valid.", "The layer name ""A-WA"" is not valid.",
                      "The alias in ""A-WALLXX"" is wrong."}, errors.Select(Function(e) e.Description))
        ' An invalid name is mended by renaming it, and a wrong alias by its own solver.
        Assert.Equal({"Rename Layer"}, errors(0).Solvers)
        Assert.Equal({"Wrong Alias"}, errors(2).Solvers)
        Assert.Equal(CheckResult.Errors, LastResult)
    End Sub

    ''' <summary>
    ''' enforce requires an alias, so A-WALL fails too; validated checks only an alias that is
    ''' present; notValidated ignores aliases; notAllowed refuses every alias, even the right one,
    ''' WL.
    ''' </summary>
    <Theory>
    <InlineData("enforce", "A-WALL"" missing Alias.|The alias in ""A-WALLXX"" is wrong.")>
    <InlineData("validated", "The alias in ""A-WALLXX"" is wrong.")>
    <InlineData("notValidated", "")>
    <InlineData("notAllowed", "A-WALLXX"" Alias is not allowed.|A-WALLWL"" Alias is not allowed.")>
    Public Sub TheAliasRuleDecidesWhetherAnAliasIsRequiredCheckedOrRefused(mode As String, expected As String)
        Drawing("A-WALL", "A-WALLXX", "A-WALLWL")
        Dim errors = RunCheck(Loaded(Of CheckLayers)(Standards(mode)), "Layout1")
        ' An empty expected string splits into nothing, so notValidated expects no errors.
        Dim wanted = expected.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(wanted.Length, errors.Count)
        For i = 0 To wanted.Length - 1
            ' Contains is used because each description has text around the layer name.
            Assert.Contains(wanted(i), errors(i).Description)
        Next
    End Sub

    <Fact>
    Public Sub ExternalReferenceLayersAreCheckedOnlyWithXRefsAndGetNoSolver()
        ' SITE|C-ROAD is valid; SITE|X-ROAD fails, but only when xrefs are on.
        Drawing("SITE|X-ROAD", "SITE|C-ROAD")
        Dim checker = Loaded(Of CheckLayers)(Standards("validated"))
        Assert.Empty(RunCheck(checker, "Layout1"))
        Dim site = RunCheck(checker, "Layout1", xrefs:=True).Single()
        ' The name reported is the part after the bar, with the reference in brackets.
        Assert.Equal("The layer name ""X-ROAD (SITE)"" is not valid.", site.Description)
        Assert.Empty(site.Solvers)
    End Sub

    <Fact>
    Public Sub MaximumAndCancelEndTheScanOfAllLayers()
        Drawing("X-ROAD", "X-WALL")
        Dim checker = Loaded(Of CheckLayers)(Standards("validated"))
        Assert.Single(RunCheck(checker, "Layout1", maximum:=1))
        ' With maximum 1 only X-ROAD is kept, and this checker returns MaximumErrors.
        Assert.Equal(CheckResult.MaximumErrors, LastResult)
        Assert.Single(RunCheck(checker, "Layout1", cancel:=True))
        Assert.Equal(CheckResult.Cancel, LastResult)
    End Sub

    <Fact>
    Public Sub SolversRenameTheLayerAndMendItsAlias()
        ' Under enforce the errors come in table order: X-ROAD invalid, A-WALLXX with a wrong
        ' alias, and A-TEXT with no alias. A-ROADRD is valid.
        Dim db = Drawing("X-ROAD", "A-WALLXX", "A-TEXT", "A-ROADRD")
        Dim checker = Loaded(Of CheckLayers)(Standards("enforce"))
        Dim errors = RunCheck(checker, "Layout1")
        Using New Answers(Sub(f)
                              SetText(f, "txtNewLayerName", "C-ROAD")
                              Click(f, "btnChange")
                          End Sub)
            checker.Solve(errors(0), "Rename Layer")
        End Using
        ' Wrong Alias replaces XX with the Element's alias to give A-WALLWL, and Missing Alias
        ' appends TX to A-TEXT.
        checker.Solve(errors(1), "Wrong Alias")
        checker.Solve(errors(2), "Missing Alias")
        ' Remove Alias is offered under notAllowed, where every layer with an alias is an error,
        ' so the A-ROADRD error is picked out by its description.
        Dim refusing = Loaded(Of CheckLayers)(Standards("notAllowed"))
        Dim roadAlias = RunCheck(refusing, "Layout1").Single(Function(e) e.Description.Contains("A-ROADRD"))
        refusing.Solve(roadAlias, "Remove Alias")

        Assert.All({errors(0), errors(1), errors(2), roadAlias}, Sub(e) Assert.Equal(SolvedState.Solved, e.Solved))
        ' Renamed layers keep their place in the table.
        Assert.Equal({"0", "C-ROAD", "A-WALLWL", "A-TEXTTX", "A-ROAD"}, NamesIn(db.LayerTableId))
        ' Under enforce both new names now lack an alias: C-ROAD was typed without one, and A-ROAD
        ' lost its alias.
        Assert.Equal({"The layer name ""C-ROAD"" missing Alias.", "The layer name ""A-ROAD"" missing Alias."},
                     RunCheck(checker, "Layout1").Select(Function(e) e.Description))
    End Sub

    <Fact>
    Public Sub CancellingTheRenameDialogLeavesTheLayer()
        Dim db = Drawing("X-ROAD")
        Dim checker = Loaded(Of CheckLayers)(Standards("validated"))
        Dim invalid = RunCheck(checker, "Layout1").Single()
        Using New Answers(Sub(f) Click(f, "btnCancel"))
            checker.Solve(invalid, "Rename Layer")
        End Using
        ' Cancelling leaves the error open as Possible.
        Assert.Equal(SolvedState.Possible, invalid.Solved)
        Assert.Contains("X-ROAD", NamesIn(db.LayerTableId))
    End Sub
End Class
