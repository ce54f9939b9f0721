Imports CADChecker.CcMl
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Text.RegularExpressions

Partial Public Class CheckTextDimensions

    ''' <summary>
    ''' Checks one DBText or MText against the allowed styles, heights, widths and fonts, adding one
    ''' error for each breach. Parts holds the title block's scales, or Nothing.
    ''' </summary>
    Private Function CheckEntity(ByVal db As Database, ByVal ent As Entity, ByVal coptions As CheckOptions, ByVal Parts() As String, ByVal layoutName As String) As CheckResult

        Dim result As CheckResult = CheckResult.Passed
        Dim styleName As String
        Dim height As Double
        Dim widths As New List(Of String)
        Dim fonts As New List(Of String)

        If TypeOf ent Is MText Then
            Dim mtext As MText = DirectCast(ent, MText)
            styleName = GetMTextStyle(mtext)
            height = mtext.TextHeight
            ' Only the widths and fonts written into the contents are checked.
            GetModifiedWidths(ent, "MTEXT", widths)
            GetModifiedFonts(ent, "MTEXT", fonts)
        Else
            Dim dtext As DBText = DirectCast(ent, DBText)
            styleName = dtext.TextStyleName
            height = dtext.Height
            widths.Add(dtext.WidthFactor.ToString)
        End If

        If Not _Options.IsTextStyleValid(styleName) Then
            result = AddTextError(coptions, ent, layoutName, "Invalid text style - " & styleName, "Invalid text style",
                                  "The text style """ & styleName & """ is not valid.", "Change Text Style", Nothing)
            If result <> CheckResult.Failed Then Return result
        End If

        ' In model space the allowed heights are multiplied by the title block's scales, and a
        ' height that fits any one of them passes.
        Dim heightOK As Boolean
        Dim scales As String = Nothing
        If layoutName = "ModelSpace" AndAlso Parts IsNot Nothing Then
            heightOK = Parts.Any(Function(p) _Options.IsScaledTextHeightValid(height, p))
            scales = String.Join(",", Parts)
        Else
            heightOK = _Options.IsTextHeightValid(height)
        End If
        If Not heightOK Then
            result = AddTextError(coptions, ent, layoutName, "Invalid text height - " & height, "Invalid text height",
                                  "The text height " & height & " is not valid" & If(scales Is Nothing, ".", " at scale " & scales & "."), "Change Text Height", scales)
            If result <> CheckResult.Failed Then Return result
        End If

        For Each width As String In widths
            If Not _Options.IsTextWidthValid(width) Then
                result = AddTextError(coptions, ent, layoutName, "Invalid text width - " & width, "Invalid text width",
                                      "The text width " & width & " is not valid.", "Change Text Width", Nothing)
                If result <> CheckResult.Failed Then Return result
            End If
        Next

        For Each font As String In fonts
            If Not _Options.IsTextFontValid(font) Then
                result = AddTextError(coptions, ent, layoutName, "Invalid text font - " & font, "Invalid text font",
                                      "The text font """ & font & """ is not valid.", "", Nothing)
                If result <> CheckResult.Failed Then Return result
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Adds one text error. Returns Aborted once the maximum is reached, Cancelled when the user
    ''' cancelled, else Failed.
    ''' </summary>
    Private Function AddTextError(ByVal coptions As CheckOptions, ByVal ent As Entity, ByVal layoutName As String, ByVal definition As String,
                                  ByVal title As String, ByVal description As String, ByVal solver As String, ByVal scales As String) As CheckResult
        Dim cerr As New CheckError(Me, definition, "text", title, description, layoutName)
        cerr.CanShow = True
        cerr.ObjectId = ent.ObjectId
        cerr.Layout = layoutName
        If solver <> "" Then
            cerr.Solvers = New List(Of String) From {solver}
        End If
        ' The scales go to the height solver, as the title block's viewport errors carry them.
        cerr.User1 = scales
        coptions.CheckErrors.Add(cerr)
        If coptions.MaximumAchieved Then Return CheckResult.Aborted
        If coptions.CancelCheck Then Return CheckResult.Cancelled
        Return CheckResult.Failed
    End Function

    Private Sub ChangeTextWidth(ByVal checkError As CheckError)
        ChangeText(checkError, "Change Text Width", "Text Width", _Options.GetWidthList,
                   Sub(ent, value)
                       If TypeOf ent Is MText Then
                           ' Every width written into the contents takes the new value.
                           Dim mtext As MText = DirectCast(ent, MText)
                           mtext.Contents = Regex.Replace(mtext.Contents, "\\[Ww][^;]*;", "\W" & Convert.ToDouble(value).ToString(Globalization.CultureInfo.InvariantCulture) & ";")
                       Else
                           DirectCast(ent, DBText).WidthFactor = Convert.ToDouble(value)
                       End If
                   End Sub)
    End Sub

    Private Sub ChangeTextHeight(ByVal checkError As CheckError)
        Dim heights As List(Of String) = _Options.GetHeightList
        ' A model-space error carries the title block's scales, and each allowed height is offered
        ' at each scale. "1:50" multiplies by 50. As in the check, a piece that is not a scale,
        ' such as "@" in "1:100 @ A1", is skipped.
        If checkError.User1 <> "" Then
            heights = (From scale In checkError.User1.Split(","c)
                       Let factor = scale.Substring(scale.LastIndexOf(":") + 1).Trim
                       Where Double.TryParse(factor, 0.0)
                       From height In heights
                       Where Double.TryParse(height.Trim, 0.0)
                       Select scaled = (Convert.ToDouble(height.Trim) * Convert.ToDouble(factor)).ToString).ToList
        End If
        ChangeText(checkError, "Change Text Height", "Text Height", heights,
                   Sub(ent, value)
                       If TypeOf ent Is MText Then
                           DirectCast(ent, MText).TextHeight = Convert.ToDouble(value)
                       Else
                           DirectCast(ent, DBText).Height = Convert.ToDouble(value)
                       End If
                   End Sub)
    End Sub

    Private Sub ChangeTextStyle(ByVal checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        ChangeText(checkError, "Change Text Style", "Text Style", _Options.GetStyleList,
                   Sub(ent, value)
                       Dim styleId As ObjectId = GetTextStyleID(value, db)
                       If styleId.IsNull Then
                           Throw New KeyNotFoundException("The text style """ & value & """ does not exist in this drawing.")
                       End If
                       If TypeOf ent Is MText Then
                           DirectCast(ent, MText).TextStyleId = styleId
                       Else
                           DirectCast(ent, DBText).TextStyleId = styleId
                       End If
                   End Sub)
    End Sub

    ''' <summary>
    ''' Offers the values in frmChangeText and writes the one picked to the error's entity. Cancel,
    ''' or a failure, leaves the drawing as it was.
    ''' </summary>
    Private Sub ChangeText(ByVal checkError As CheckError, ByVal title As String, ByVal label As String, ByVal values As List(Of String),
                           ByVal apply As Action(Of Entity, String))
        Dim db As Database = HostApplicationServices.WorkingDatabase
        ' Changing the drawing from outside a command needs the document lock.
        Using doclock As DocumentLock = Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using transaction As Transaction = db.TransactionManager.StartTransaction
                Try
                    Dim ent As Entity = transaction.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    Dim frm As New frmChangeText(title, label, values)
                    If frm.ShowDialog() = DialogResult.OK Then
                        ent.UpgradeOpen()
                        apply(ent, frm.NewTextValue)
                        transaction.Commit()
                        checkError.Description = label & " now set to " & frm.NewTextValue
                        checkError.Solved = SolvedState.Solved
                    End If
                Catch ex As KeyNotFoundException
                    MessageBox.Show(ex.Message)
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    checkError.Solved = SolvedState.Possible
                    If ex.ErrorStatus = Autodesk.AutoCAD.Runtime.ErrorStatus.OnLockedLayer Then
                        checkError.Description = title & vbCrLf & vbCrLf & "It's not possible to change the text because it's in a locked layer"
                    Else
                        checkError.Description = title & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                    End If
                Catch ex As System.Exception
                    checkError.Solved = SolvedState.Possible
                    checkError.Description = title & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                End Try
            End Using
        End Using
    End Sub

End Class
