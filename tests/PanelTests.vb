Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Drives each checker's options panel as a user would. PanelOf loads the panel from standards XML
''' and shows it, the test clicks its buttons, and an Answers queue answers each modal dialog a
''' click opens, in order. Saved then reads back the XML the panel would write, and the assertions
''' compare its rows. In the Answers lists, a step that clicks OK on an empty or bad dialog is
''' followed by Acknowledge for the message that refuses it, and then by the step for the same
''' dialog when it is shown again.
''' </summary>
Public Class PanelTests
    ''' <summary>
    ''' SaveOptions builds the module's Options element from what the panel holds now.
    ''' </summary>
    Private Function Saved(panel As Control) As XElement
        Return CType(panel, IOptions).SaveOptions()
    End Function

    <Fact>
    Public Sub LineTypesPanelLoadsEditsThroughItsDialogAndSaves()
        ' Continuous is loaded in mixed case, which matters for the refused edit below.
        Dim panel = PanelOf(New CheckLineTypes, <CADCheckerOptions><Options module="Line Types">
                                                                       <LineType name="DASHED" description="Dashed"/>
                                                                       <LineType name="Continuous" description="Solid"/>
                                                                   </Options></CADCheckerOptions>)
        ' The first OK, with empty fields, is refused by a message. The dialog then comes back and
        ' is filled with HIDDEN.
        Using New Answers(Sub(f) Click(f, "btnOK"), Acknowledge,
                          Sub(f)
                              SetText(f, "txtName", "HIDDEN")
                              SetText(f, "txtDescription", "Hidden")
                              Click(f, "btnOK")
                          End Sub)
            Click(panel, "cmdNew")
        End Using
        ' Items show the line type name as their text, so FindItemWithText selects by name.
        Dim list = Find(Of ListView)(panel, "lstLineTypes")
        list.FindItemWithText("DASHED").Selected = True
        Using New Answers(Sub(f)
                              SetText(f, "txtDescription", "Dashed line")
                              Click(f, "btnOK")
                          End Sub)
            ' The edit keeps the name and replaces only the description.
            Click(panel, "cmdEdit")
        End Using
        ' A default loaded in another case is refused as well: a message, not the dialog.
        list.SelectedItems(0).Selected = False
        list.FindItemWithText("Continuous").Selected = True
        ' This step looks for txtName on the message box, finds none and so cancels the box. No
        ' edit dialog opens, so Continuous keeps Solid.
        Using New Answers(Fill("txtName", "SOLID", "btnOK"))
            Click(panel, "cmdEdit")
        End Using
        ' BYBLOCK and BYLAYER are added with a fixed description, while no CONTINUOUS row is added
        ' beside Continuous. The expected rows are in name order.
        Assert.Equal({"BYBLOCK|Standard Internal Linetype", "BYLAYER|Standard Internal Linetype",
                      "Continuous|Solid", "DASHED|Dashed line", "HIDDEN|Hidden"},
                     Saved(panel).Elements("LineType").Select(Function(e) e.@name & "|" & e.@description))
    End Sub

    <Fact>
    Public Sub LineTypesImportReadsTheHeaderLinesOfALineTypeFile()
        Dim panel = PanelOf(New CheckLineTypes, <CADCheckerOptions/>)
        ' A header without a description is read too.
        Dim file = TempFile("*DASHED,Dashed __ __", "A,.5,-.25", "*CENTER,Center ____ _ ____", "A,1.25,-.25,.25,-.25", "*BORDER", "A,.5,-.25,.5")
        ' The file dialog gets the path typed into its editable combo box, then Open is clicked.
        Using New Answers(ChooseFile(file))
            Click(panel, "cmdImport")
        End Using
        ' CONTINUOUS, BYBLOCK and BYLAYER are added although the file does not name them, and the
        ' rows come out in name order.
        Assert.Equal({"BORDER|", "BYBLOCK|Standard Internal Linetype", "BYLAYER|Standard Internal Linetype", "CENTER|Center ____ _ ____",
                      "CONTINUOUS|Standard Internal Linetype", "DASHED|Dashed __ __"}, Saved(panel).Elements("LineType").Select(Function(e) e.@name & "|" & e.@description))
    End Sub
    ''' <summary>
    ''' Each element with this tag, at any depth below parent, becomes one string of attribute
    ''' values joined by bars. An empty attribute name takes the element's text, so Name with "" and
    ''' layoutname on &lt;Name layoutname="Sheet A"&gt;TB_A1&lt;/Name&gt; gives TB_A1|Sheet A.
    ''' </summary>
    Private Function Rows(parent As XElement, name As String, ParamArray attributes As String()) As IEnumerable(Of String)
        Return parent.Descendants(name).Select(Function(e) String.Join("|", attributes.Select(Function(a) If(a = "", e.Value, e.Attribute(a).Value))))
    End Function

    Private Function Fill(ParamArray fields As String()) As Action(Of Form)
        ' Pairs of control name and value; a check box takes "True" or "False", a combo box its item.
        Return Sub(f)
                   ' Fill("btnOK") has one item, so the loop does not run and only the button is
                   ' clicked. With five items, pairs 0–1 and 2–3 are set and item 4 is clicked.
                   For i = 0 To fields.Length - 2 Step 2
                       Dim c = Find(Of Control)(f, fields(i))
                       If TypeOf c Is CheckBox Then
                           CType(c, CheckBox).Checked = CBool(fields(i + 1))
                       ElseIf TypeOf c Is ComboBox Then
                           CType(c, ComboBox).SelectedItem = fields(i + 1)
                       Else
                           c.Text = fields(i + 1)
                       End If
                   Next
                   ' The last item is always the button to click.
                   Click(f, fields.Last())
               End Sub
    End Function

    <Fact>
    Public Sub FolderAndFileNamePanelLoadsEditsThroughItsDialogAndSaves()
        ' Only one folder variable and one file variable are loaded, so index 0 of the file list
        ' is Number.
        Dim panel = PanelOf(New CheckFoldersFile,
            <CADCheckerOptions><Options module="Folder and File Name">
                                   <FolderVariable description="Drive" name="[A-Z]" type="Alpha Numeric" isOptional="False"/>
                                   <Settings Seperator="-"/>
                                   <FileVariable description="Number" name="##" type="Numeric" isOptional="False"/>
                               </Options></CADCheckerOptions>)
        ' OK on the empty Add dialog brings a message. The dialog then comes back and Job is
        ' added, optional, as the second folder variable.
        Using New Answers(Fill("btnOK"), Acknowledge, Fill("txtDescription", "Job", "txtVariableName", "####", "cmbType", "Numeric", "chkOptional", "True", "btnOK"))
            Click(panel, "cmdAddVariable")
        End Using
        Find(Of ListView)(panel, "lstFilenameVariables").Items(0).Selected = True
        Using New Answers(Fill("txtVariableName", "###", "btnOK"))
            ' The edit changes only the pattern, from ## to ###, and keeps the description and
            ' type.
            Click(panel, "btnFileEdit")
        End Using
        ' The separator is saved trimmed, so " _ " becomes _.
        SetText(panel, "txtFileNameSeperator", " _ ")

        Dim options = Saved(panel)
        Assert.Equal({"Drive|[A-Z]|Alpha Numeric|False", "Job|####|Numeric|True"}, Rows(options, "FolderVariable", "description", "name", "type", "isOptional"))
        Assert.Equal({"Number|###|Numeric|False"}, Rows(options, "FileVariable", "description", "name", "type", "isOptional"))
        Assert.Equal("_", options.Element("Settings").@Seperator)
    End Sub

    <Fact>
    Public Sub TitleBlockPanelLoadsEditsThroughItsDialogsAndSaves()
        Dim standards = <CADCheckerOptions>
                            <Options module="Title Block">
                                <Names><Name layoutname="Sheet A">TB_A1</Name></Names>
                                <Attributes><Attribute description="Drawing number" required="Yes" matchName="Yes">DWGNO</Attribute></Attributes>
                            </Options>
                            <!-- A repeated tag keeps one value, and one without a tag is passed over. -->
                            <TitleBlockValues>
                                <TitleBlockValue tag="Drawing Number" value="DWGNO"/>
                                <TitleBlockValue tag="Drawing Number" value="DWGNO"/>
                                <TitleBlockValue value="TITLE"/>
                                <TitleBlockValue tag="Drawn By" value="DRAWN"/>
                            </TitleBlockValues>
                        </CADCheckerOptions>
        ' The panel reads TitleBlockValues from the standards root, next to the module's Options,
        ' not from inside them.
        Dim panel = PanelOf(New CheckTitleBlock, standards)
        ' An empty name dialog is refused with a message, then TB_A3 is added with no layout.
        Using New Answers(Fill("btnOK"), Acknowledge, Fill("txtName", "TB_A3", "btnOK"))
            Click(panel, "cmdNewName")
        End Using
        ' A name added with New has no layout, and can still be edited.
        Find(Of ListView)(panel, "lstNames").FindItemWithText("TB_A3").Selected = True
        ' TB_A3 becomes TB_A2 and still has no layout, which saves as an empty layoutname.
        Using New Answers(Fill("txtName", "TB_A2", "btnOK"))
            Click(panel, "cmdEditName")
        End Using
        ' A new attribute with Required unchecked saves No for both required and matchName.
        Using New Answers(Fill("txtName", "TITLE", "txtDescription", "Title", "chkRequired", "False", "btnOK"))
            Click(panel, "cmdNewAttrib")
        End Using

        Dim options = Saved(panel)
        ' The row loaded from the standards keeps its layout; the one added in the panel has none.
        Assert.Equal({"TB_A1|Sheet A", "TB_A2|"}, Rows(options, "Name", "", "layoutname"))
        Assert.Equal({"DWGNO|Drawing number|Yes|Yes", "TITLE|Title|No|No"}, Rows(options, "Attribute", "", "description", "required", "matchName"))
        ' The title block values come from SaveAdditionalOptions, not the module's Options, with
        ' one row for each tag.
        Assert.Equal({"Drawing Number|DWGNO", "Drawn By|DRAWN"}, Rows(CType(panel, IOptions).SaveAdditionalOptions(), "TitleBlockValue", "tag", "value"))
    End Sub

    <Fact>
    Public Sub TitleBlockImportsReadNamesAndAttributesByTheirHeaders()
        Dim panel = PanelOf(New CheckTitleBlock, <CADCheckerOptions/>)
        ' The block name row, with no REQUIRED, comes between two attribute rows; a plain row has an empty KEY.
        Dim file = TempFile("""ATTNAME"",""KEY"",""DESCRIPTION"",""REQUIRED""", """DWGNO"",""FILENAME"",""Drawing number"",""1""",
                            """TB_A9"",""*BLOCKNAME"",""Block"",""""", "PROJNO,,Project number,1", """DRAWN"",""DRAWNBY"",""Drawn by"",""0""")
        ' Both imports read the same file: btnImport keeps only the *BLOCKNAME row, TB_A9, and
        ' btnAttribImport keeps the other three rows.
        Using New Answers(ChooseFile(file), ChooseFile(file))
            Click(panel, "btnImport")
            Click(panel, "btnAttribImport")
        End Using
        ' A file with a short row leaves both lists as they were, and says so.
        Dim bad = TempFile("""ATTNAME"",""KEY"",""DESCRIPTION"",""REQUIRED""", """TITLE"",""TITLE""")
        ' Each import of the short file opens its file dialog and then a message. The lists keep
        ' what the first imports gave them.
        Using New Answers(ChooseFile(bad), Acknowledge, ChooseFile(bad), Acknowledge)
            Click(panel, "btnImport")
            Click(panel, "btnAttribImport")
        End Using
        Dim options = Saved(panel)
        Assert.Equal({"TB_A9"}, Rows(options, "Name", ""))
        ' Imported attributes save True and False. DWGNO, with REQUIRED 1 and a KEY, is required
        ' and matched; PROJNO, with an empty KEY, is required but not matched; DRAWN, with
        ' REQUIRED 0, is neither.
        Assert.Equal({"DWGNO|Drawing number|True|True", "PROJNO|Project number|True|False", "DRAWN|Drawn by|False|False"}, Rows(options, "Attribute", "", "description", "required", "matchName"))
    End Sub

    <Fact>
    Public Sub LayersPanelLoadsEditsThroughItsDialogsAndSaves()
        ' The panel starts with one field, Discipline, one value and the exception 0.
        Dim panel = PanelOf(New CheckLayers,
            <CADCheckerOptions><Options module="Layers">
                                   <Settings enforce="False" validated="True" notValidated="False" notAllowed="False"/>
                                   <FieldLayouts><FieldLayout FLName="Discipline" FLLength="1" FLType="Alpha Numeric" FLAlias="False" FLAliasLength="0"/></FieldLayouts>
                                   <FieldValueList><FieldValue FVValue="A" FVAlias="" FVDescription="Architecture" FVFieldDef="Discipline"/></FieldValueList>
                                   <Exceptions><Exception>0</Exception></Exceptions>
                               </Options></CADCheckerOptions>)
        ' Element is added as the second field, linked to an alias of length 2.
        Using New Answers(Fill("txtFieldName", "Element", "txtFieldLength", "4", "chkLinkedToAlias", "True", "txtAliasLength", "2", "btnUpdate"))
            Click(panel, "btnFieldNew")
        End Using
        ' Selecting a field shows its values and sets the field that new values go to.
        Find(Of ListBox)(panel, "lbFieldValueTypes").SelectedItem = "Element"
        ' WAL is refused with a message; the dialog then comes back and takes WALL with alias WL.
        Using New Answers(Fill("txtFieldValue", "WAL", "btnOK"), Acknowledge, Fill("txtFieldValue", "WALL", "txtAlias", "WL", "txtDescription", "Walls", "btnOK"))
            Click(panel, "btnFieldValueNew")
        End Using
        Using New Answers(Fill("txtLayerName", "Defpoints", "btnOK"))
            Click(panel, "btnExceptionNew")
        End Using
        ' Choosing enforce saves enforce True and validated False.
        Find(Of RadioButton)(panel, "rbReqEnforce").Checked = True
        ' The field with the alias may be renamed; another field may still not take the alias.
        Dim fields = Find(Of ListView)(panel, "lvwFieldLayout")
        fields.Items(1).Selected = True
        ' Renaming the field carries over to its values, which are saved with Elem as their field.
        Using New Answers(Fill("txtFieldName", "Elem", "btnUpdate"))
            Click(panel, "btnFieldEdit")
        End Using
        fields.Items(1).Selected = False
        fields.Items(0).Selected = True
        ' Linking Discipline to an alias as well is refused with a message. The dialog then comes
        ' back and is cancelled, so Discipline keeps no alias.
        Using New Answers(Fill("chkLinkedToAlias", "True", "txtAliasLength", "1", "btnUpdate"), Acknowledge, Sub(f) Click(f, "btnCancel"))
            Click(panel, "btnFieldEdit")
        End Using

        Dim options = Saved(panel)
        ' Elem keeps length 4 and alias length 2 from when it was added.
        Assert.Equal({"Discipline|1|False|0", "Elem|4|True|2"}, Rows(options, "FieldLayout", "FLName", "FLLength", "FLAlias", "FLAliasLength"))
        Assert.Equal({"A||Discipline", "WALL|WL|Elem"}, Rows(options, "FieldValue", "FVValue", "FVAlias", "FVFieldDef"))
        ' Defpoints follows the exception 0 that was loaded from the standards.
        Assert.Equal({"0", "Defpoints"}, Rows(options, "Exception", ""))
        Assert.Equal({"True|False"}, Rows(options, "Settings", "enforce", "validated"))

        ' Read-only, selecting an exception does not offer New.
        CType(panel, IOptions).ClearEdit()
        Find(Of ListView)(panel, "lvwExceptions").Items(1).Selected = True
        Assert.False(Find(Of Button)(panel, "btnExceptionNew").Enabled)
    End Sub

    <Fact>
    Public Sub LayerImportsReadFieldsValuesAndExceptions()
        Dim panel = PanelOf(New CheckLayers, <CADCheckerOptions/>)
        ' The alias length is read from the ALIASLEN column.
        Dim fields = TempFile("""NAME"",""LENGTH"",""TYPE"",""ALIASLEN""", """Discipline"",""1"",""1"",""0""",
                              """Number"",""2"",""2"",""0""", """Element"",""4"",""1"",""2""")
        Dim values = TempFile("""VALUE"",""ALIAS"",""DESC"",""FIELDNO""", """A"","""",""Architecture"",""1""", """WALL"",""WL"",""Walls"",""3""")
        Dim exceptions = TempFile("""LAYERNAME""", """0""", """Defpoints""")
        ' Each import opens one file dialog. TYPE 1 reads as Alpha Numeric and 2 as Numeric.
        ' ALIASLEN 2 links the field to an alias and 0 does not. FIELDNO names a field by its
        ' position counted from 1, so 3 is Element.
        Using New Answers(ChooseFile(fields), ChooseFile(values), ChooseFile(exceptions))
            Click(panel, "btnImportFieldTypes")
            Click(panel, "btnImportFieldValues")
            Click(panel, "btnImportExceptions")
        End Using
        Dim options = Saved(panel)
        Assert.Equal({"Discipline|1|Alpha Numeric|False|0", "Number|2|Numeric|False|0", "Element|4|Alpha Numeric|True|2"},
                     Rows(options, "FieldLayout", "FLName", "FLLength", "FLType", "FLAlias", "FLAliasLength"))
        ' The values keep the order they have in the file.
        Assert.Equal({"A||Discipline", "WALL|WL|Element"}, Rows(options, "FieldValue", "FVValue", "FVAlias", "FVFieldDef"))
        Assert.Equal({"0", "Defpoints"}, Rows(options, "Exception", ""))

        ' Values imported while a field is shown are shown anew, so Delete removes the row picked.
        Find(Of ListBox)(panel, "lbFieldValueTypes").SelectedItem = "Element"
        ' This second values file replaces the first, so A and WALL are gone. With Element shown,
        ' its list holds only ROAD.
        values = TempFile("""VALUE"",""ALIAS"",""DESC"",""FIELDNO""", """B"","""",""Building"",""1""", """C"","""",""Civil"",""1""", """ROAD"",""RD"",""Roads"",""3""")
        ' An empty file leaves each list as it was, and says so.
        Dim empty = TempFile()
        ' The answers follow the clicks: the values file, then a file dialog and a message for
        ' each of the three empty imports.
        Using New Answers(ChooseFile(values), ChooseFile(empty), Acknowledge, ChooseFile(empty), Acknowledge, ChooseFile(empty), Acknowledge)
            Click(panel, "btnImportFieldValues")
            Click(panel, "btnImportExceptions")
            Click(panel, "btnImportFieldTypes")
            Click(panel, "btnImportFieldValues")
        End Using
        ' Row 0 of the shown values is ROAD, so Delete removes it and B and C remain.
        Find(Of ListView)(panel, "lvwFieldValues").Items(0).Selected = True
        Click(panel, "btnFieldValueDelete")
        options = Saved(panel)
        Assert.Equal({"B", "C"}, Rows(options, "FieldValue", "FVValue"))
        Assert.Equal({"0", "Defpoints"}, Rows(options, "Exception", ""))
        ' The failed field import leaves all three fields.
        Assert.Equal({"Discipline", "Number", "Element"}, Rows(options, "FieldLayout", "FLName"))
    End Sub

    <Fact>
    Public Sub EntitiesPanelLoadsEditsThroughItsDialogAndSaves()
        Dim standards = <CADCheckerOptions>
                            <Options module="Entities">
                                <Settings colourbylayer="True" linetypebylayer="True" checkblocks="False">
                                    <EntityData user="TEXT" layer="A-TEXT*"/>
                                </Settings>
                            </Options>
                            <EntityValues>
                                <EntityValue acentity="AcDbLine" code="LINE" user="LINE" type="Line" VisibleName="Line"/>
                                <EntityValue acentity="AcDbText" code="TEXT" user="TEXT" type="Text" VisibleName="Text"/>
                                <EntityValue acentity="AcDbMText" code="MTEXT" user="MTEXT" type="MText" VisibleName="Multiline Text"/>
                            </EntityValues>
                        </CADCheckerOptions>
        Dim panel = PanelOf(New CheckEntities, standards)
        ' A row added with New is saved under the catalogue's user name, which the check compares.
        Using New Answers(Fill("btnOK"), Acknowledge, Fill("cmbEntity", "MULTILINE TEXT", "txtLayer", "A-TEXT*", "btnOK"))
            Click(panel, "btnNew")
        End Using
        ' Unchecking the box saves colourbylayer False; the other settings keep their loaded
        ' values.
        Find(Of CheckBox)(panel, "chkColourByLayer").Checked = False

        Dim options = Saved(panel)
        Assert.Equal({"False|True|False"}, Rows(options, "Settings", "colourbylayer", "linetypebylayer", "checkblocks"))
        Assert.Equal({"TEXT|A-TEXT*", "MTEXT|A-TEXT*"}, Rows(options, "EntityData", "user", "layer"))
        ' The catalogue is saved as it was loaded, through SaveAdditionalOptions.
        Assert.Equal({"LINE|Line", "TEXT|Text", "MTEXT|Multiline Text"}, Rows(CType(panel, IOptions).SaveAdditionalOptions(), "EntityValue", "user", "VisibleName"))
    End Sub

    <Fact>
    Public Sub EntitiesImportReadsTypesAndLayersByTheirHeadersAndItsRowsEditAsTheirOwnType()
        Dim panel = PanelOf(New CheckEntities, <CADCheckerOptions><EntityValues>
                                                   <EntityValue acentity="AcDbLine" code="LINE" user="LINE" type="Line" VisibleName="Line"/>
                                                   <EntityValue acentity="AcDbText" code="TEXT" user="TEXT" type="Text" VisibleName="Text"/>
                                               </EntityValues></CADCheckerOptions>)
        ' In this header LAYERNAME comes before ETYPE. A-Y has an empty type, and A-Z is a plain
        ' unquoted row.
        Using New Answers(ChooseFile(TempFile("""LAYERNAME"",""ETYPE""", """X"",""LINE""", """A-WALL*"",""LINE""", """A-TEXT*"",""TEXT""", """A-*"",""LINE""", "A-Y,", "A-Z,TEXT")))
            Click(panel, "btnImport")
        End Using
        ' Row 3 is A-*, which took TEXT from the row before it. Editing its layer keeps that type.
        Find(Of ListView)(panel, "lvEntityOnLayers").Items(3).Selected = True
        Using New Answers(Fill("txtLayer", "A-T*", "btnOK"))
            Click(panel, "btnEdit")
        End Using
        ' A file with a short row leaves the rows as they were, and says so.
        Using New Answers(ChooseFile(TempFile("""ETYPE"",""LAYERNAME""", """LINE""")), Acknowledge)
            Click(panel, "btnImport")
        End Using
        ' LAYERNAME comes first here, so each row takes the type of the row before it, an empty one too.
        Assert.Equal({"|X", "LINE|A-WALL*", "LINE|A-TEXT*", "TEXT|A-T*", "LINE|A-Y", "|A-Z"}, Rows(Saved(panel), "EntityData", "user", "layer"))
    End Sub

    <Fact>
    Public Sub TextPanelLoadsEditsThroughItsDialogsAndSaves()
        Dim panel = PanelOf(New CheckTextDimensions,
            <CADCheckerOptions><Options module="Text">
                                   <TextHeights><TextHeight>2.5</TextHeight></TextHeights>
                                   <TextFonts><TextFont>arial</TextFont></TextFonts>
                               </Options></CADCheckerOptions>)
        ' A height of -1 and an empty style name are each refused with a message, before 3.5 and
        ' ROMANS are taken.
        Using New Answers(Fill("txtTextValue", "-1", "btnOK"), Acknowledge, Fill("txtTextValue", "3.5", "btnOK"),
                          Fill("txtTextValue", "", "btnOK"), Acknowledge, Fill("txtTextValue", "ROMANS", "btnOK"))
            Click(panel, "btnTHNew")
            Click(panel, "btnTSNew")
        End Using
        ' Text that reads as a number elsewhere but not to the check, such as "&H10", is refused;
        ' the dialog is let go once it closes.
        Dim dialog As Form = Nothing
        ' One step answers the width dialog twice. Its first OK, with &H10, opens a message box,
        ' and the timer answers that box with Acknowledge while the step waits. The step then
        ' enters 0.8.
        Dim answers As New Answers(Sub(f)
                                       dialog = f
                                       Fill("txtTextValue", "&H10", "btnOK")(f)
                                       Fill("txtTextValue", "0.8", "btnOK")(f)
                                   End Sub, Acknowledge)
        Using answers
            Click(panel, "btnTWNew")
        End Using
        ' Both steps were used.
        Assert.Equal(0, answers.Left)
        Assert.True(dialog.IsDisposed)
        Dim options = Saved(panel)
        ' Only 0.8 is stored; &H10 added nothing.
        Assert.Equal({"0.8"}, Rows(options, "TextWidth", ""))
        Assert.Equal({"2.5", "3.5"}, Rows(options, "TextHeight", ""))
        Assert.Equal({"ROMANS"}, Rows(options, "TextStyle", ""))
        Assert.Equal({"arial"}, Rows(options, "TextFont", ""))
    End Sub

    <Fact>
    Public Sub TextImportFilesEachValueUnderItsKey()
        Dim panel = PanelOf(New CheckTextDimensions, <CADCheckerOptions/>)
        ' Keys match in any case, as TEXTWIDTH shows. Rows with an empty value, and the unknown
        ' key Other, add nothing.
        Using New Answers(ChooseFile(TempFile("""KEY"",""VALUE""", """TextHeight"",""2.5""", "TextHeight,", """TEXTWIDTH"",""0.8""",
                                              """TextStyle"",""ROMANS""", """TextFont"",""""", """Other"",""x""")))
            Click(panel, "btnImport")
        End Using
        ' An empty file leaves the lists as they were, and says so.
        Using New Answers(ChooseFile(TempFile()), Acknowledge)
            Click(panel, "btnImport")
        End Using
        Dim options = Saved(panel)
        ' Each value is stored under the element named by its key.
        Assert.Equal({"2.5", "0.8", "ROMANS"}, {"TextHeight", "TextWidth", "TextStyle"}.SelectMany(Function(n) Rows(options, n, "")))
        Assert.Empty(Rows(options, "TextFont", ""))
    End Sub

    <Fact>
    Public Sub TheToolbarShowsEachCheckerInItsOrderWithItsIcons()
        Dim checkers As IChecker() = {New CheckTextDimensions, New CheckEntities, New CheckLineTypes, New CheckLayers, New CheckTitleBlock, New CheckFoldersFile}
        ' Sorting by ToolbarOrder and then Name puts Entities before Text, both at 5. No checker
        ' has order 4.
        Assert.Equal({"0 Folder and File Name: STDR_folder, STDR_file", "1 Title Block: STDR_titleblock, STDR_attribute",
                      "2 Layers: STDR_layer", "3 Line Types: STDR_linetype", "5 Entities: STDR_entity, STDR_colour", "5 Text: text"},
                     checkers.OrderBy(Function(c) c.ToolbarOrder).ThenBy(Function(c) c.Name).
                         Select(Function(c) c.ToolbarOrder & " " & c.Name & ": " & String.Join(", ", c.ErrorImages().Keys)))
        ' Every toolbar image and every error image is 16 by 16 pixels.
        Assert.All(checkers, Sub(c)
                                 Assert.Equal(New Drawing.Size(16, 16), c.Image.Size)
                                 Assert.All(c.ErrorImages().Values, Sub(i) Assert.Equal(New Drawing.Size(16, 16), i.Size))
                             End Sub)
    End Sub
End Class
