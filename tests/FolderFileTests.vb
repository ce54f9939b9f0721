Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

''' <summary>
''' Runs the Folder and File Name checker on drawings that are opened only by their path, and checks
''' the errors, their descriptions and the result. Standards sets four folder definitions, the last
''' of them optional and removable, a file name separator, and three file name definitions with an
''' optional revision last. Check opens the drawing and loads a new checker on each call, so the
''' tests share no checker state.
''' </summary>
Public Class FolderFileTests
    ''' <summary>
    ''' With lastFolderOptional False the wildcard folder definition is left out entirely rather
    ''' than made required.
    ''' </summary>
    Private Function Standards(Optional lastFolderOptional As Boolean = True, Optional separator As String = "-") As XElement
        Return <CADCheckerOptions>
                   <Options module="Folder and File Name">
                       <FolderVariable description="Drive" name="[A-Z]" type="Alpha Numeric" isOptional="False"/>
                       <FolderVariable description="Root" name="Projects" type="Alpha Numeric" isOptional="False"/>
                       <FolderVariable description="Job" name="####" type="Numeric" isOptional="False"/>
                       <%= If(lastFolderOptional, <FolderVariable description="File" name="*" type="Alpha Numeric" isOptional="True"/>, Nothing) %>
                       <Settings Seperator=<%= separator %>/>
                       <FileVariable description="Discipline" name="?" type="Alpha Numeric" isOptional="False"/>
                       <FileVariable description="Number" name="###" type="Numeric" isOptional="False"/>
                       <FileVariable description="Revision" name="?" type="Alpha Numeric" isOptional="True"/>
                   </Options>
               </CADCheckerOptions>
    End Function

    ''' <summary>
    ''' The drawing built here holds only its name; the check works on that path.
    ''' </summary>
    Private Function Check(path As String, standards As XElement, Optional cancel As Boolean = False) As List(Of CheckError)
        OpenDrawing(<Drawing name=<%= path %>/>)
        Return RunCheck(Loaded(Of CheckFoldersFile)(standards), "Layout1", cancel:=cancel)
    End Function

    <Fact>
    Public Sub CheckMatchesPathAndFileNameSectionsAgainstTheDefinitions()
        Assert.Empty(Check("C:\Projects\1234\A-101.dwg", Standards()))
        Assert.Equal(CheckResult.Passed, LastResult)

        ' Folder errors come before file name errors, with one error for each part, and one
        ' section can collect several messages: 12A4 fails both the #### pattern and the numeric
        ' type.
        Dim errors = Check("C:\Projects\12A4\A-1X1.dwg", Standards())
        Assert.Equal({"Invalid Folder Path", "Invalid Filename "}, Definitions(errors))
        Assert.Equal(CheckResult.Errors, LastResult)
        Assert.Contains("Section '12A4' Does not match expected value '####'", errors(0).Description)
        Assert.Contains("Section '12A4' Should be numeric only '####'", errors(0).Description)
        Assert.Contains("Section '1X1' Does not match expected definition '###'", errors(1).Description)
    End Sub

    <Fact>
    Public Sub ExtraFolderSectionsPassOnlyAfterAnOptionalLastDefinition()
        Assert.Empty(Check("C:\Projects\1234\A-101.dwg", Standards(lastFolderOptional:=True)))
        ' Without the optional last definition only three folder definitions remain, and the same
        ' path fails on its length.
        Dim errors = Check("C:\Projects\1234\A-101.dwg", Standards(lastFolderOptional:=False))
        Assert.Equal("Invalid Folder Path", errors.Single().Definition)
        Assert.Contains("Folder path length is  incorrect.", errors.Single().Description)
    End Sub

    <Fact>
    Public Sub TheSeparatorRuleEndsTheCheckAtOnceAndIsRemovedBeforeTheSections()
        ' A101 has no separator, so the file name gives only the separator error and none for its
        ' sections; the folder error from 12A4 still comes first.
        Dim errors = Check("C:\Projects\12A4\A101.dwg", Standards())
        Assert.Equal({"Invalid Folder Path", "Seperator Required "}, Definitions(errors))
        Assert.Equal(CheckResult.Errors, LastResult)
        ' With no separator rule the joined name is measured as it is.
        Assert.Empty(Check("C:\Projects\1234\A101.dwg", Standards(separator:="")))
    End Sub

    <Fact>
    Public Sub AShortFileNameFailsOnlyWhereARequiredSectionIsMissing()
        ' A-10 splits into A and 10. The two-digit number cannot fill ###, so one too-short error
        ' is raised.
        Dim errors = Check("C:\Projects\1234\A-10.dwg", Standards())
        Assert.Equal("Invalid Filename ", errors.Single().Definition)
        Assert.Contains("File name is too short.", errors.Single().Description)
        ' The optional revision may be there or not.
        Assert.Empty(Check("C:\Projects\1234\A-101B.dwg", Standards()))
    End Sub

    <Fact>
    Public Sub CancelStopsBeforeTheFileNameIsExamined()
        ' Cancel is seen after the folder check, so the bad file name is never reported and the
        ' result is Cancel.
        Dim errors = Check("C:\Projects\12A4\A-1X1.dwg", Standards(), cancel:=True)
        Assert.Equal({"Invalid Folder Path"}, Definitions(errors))
        Assert.Equal(CheckResult.Cancel, LastResult)
    End Sub
End Class
