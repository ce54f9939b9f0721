' A Windows Forms user control that holds four lists of allowed text values (heights, widths,
' styles and fonts) and lets them be loaded from XML options, saved back, edited through small
' dialogs, imported from a comma-separated file and queried by checking code. LoadOptions fills
' the list boxes from the module's options element and also reads title block names and the
' drawing-scale attribute name from the document's Title Block options. SaveOptions writes the
' four lists back under the same element names. Editing is gated by the IcanEdit flag, which
' AllowEdit sets and ClearEdit clears, and the selection handlers enable Edit and Delete only for
' the list last selected and only while that flag is set. The Is...Valid functions treat a "*"
' entry as matching anything, compare styles and fonts without regard to case, and compare heights
' and widths numerically.
Imports CADChecker.CcMl
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Reflection
Imports CADChecker.General.ErrorStrings
Imports CADChecker.General


''' <summary>
''' Support class for TextDimensionsOptions. (User control for the editing of the Options)
''' </summary>
''' <remarks></remarks>
Public Class TextDimensionsOptions
    Implements IOptions

    ''' <summary>
    ''' Name of the title block attribute whose description is "Drawing Scale", filled by
    ''' LoadOptions and left empty when none is found.
    ''' </summary>
    Private mScaleAttributeName As String
    ''' <summary>
    ''' Title block names gathered by LoadOptions from the Title Block options and searched by
    ''' ContainsTitleBlockName; SaveOptions does not write them.
    ''' </summary>
    Private mTitleBlockList As New List(Of String)
    ''' <summary>
    ''' Set by AllowEdit and cleared by ClearEdit; the selection handlers enable a list's Edit and
    ''' Delete buttons only while it is True.
    ''' </summary>
    Private IcanEdit As Boolean

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.btnTHEdit.Enabled = False
        Me.btnTHDelete.Enabled = False
        Me.btnTWEdit.Enabled = False
        Me.btnTWDelete.Enabled = False
        Me.btnTFEdit.Enabled = False
        Me.btnTFDelete.Enabled = False
        Me.btnTSEdit.Enabled = False
        Me.btnTSDelete.Enabled = False
        ' ClearEdit starts the control in read-only mode, with every New, Edit and Delete button
        ' and the Import button turned off until AllowEdit is called.
        Me.ClearEdit()

    End Sub

    Public ReadOnly Property ScaleAttributeName() As String
        Get
            Return mScaleAttributeName
        End Get
    End Property
    ''' <summary>
    ''' Each list is read from options/&lt;Plural&gt;/&lt;Singular&gt; children, e.g.
    ''' options/TextHeights/TextHeight, in document order. Everything is cleared first, so an
    ''' exception swallowed by the Catch leaves the lists only partly filled and shows no message.
    ''' </summary>
    Public Sub LoadOptions(ByVal options As XElement, ByVal Doc As XDocument, ByVal CanEdit As Boolean) Implements IOptions.LoadOptions
        Dim xattrib As XElement

        Try

            Me.lbTextHeights.Items.Clear()
            Me.lbTextWidths.Items.Clear()
            Me.lbTextStyles.Items.Clear()
            Me.lbTextFonts.Items.Clear()
            mTitleBlockList.Clear()

            Dim xTextHeights As IEnumerable(Of XElement) = options.Elements("TextHeights").Elements("TextHeight")
            For Each xele As XElement In xTextHeights
                Me.lbTextHeights.Items.Add(xele.Value)
            Next

            Dim xTextWidths As IEnumerable(Of XElement) = options.Elements("TextWidths").Elements("TextWidth")
            For Each xele As XElement In xTextWidths
                Me.lbTextWidths.Items.Add(xele.Value)
            Next

            Dim xTextStyles As IEnumerable(Of XElement) = options.Elements("TextStyles").Elements("TextStyle")
            For Each xele As XElement In xTextStyles
                Me.lbTextStyles.Items.Add(xele.Value)
            Next

            Dim xtextFonts As IEnumerable(Of XElement) = options.Elements("TextFonts").Elements("TextFont")
            For Each xele As XElement In xtextFonts
                Me.lbTextFonts.Items.Add(xele.Value)
            Next

            'Get the Title Block names from the options file
            Dim xNames = From xele In Doc.Root.Elements() Where xele.Name = "Options" AndAlso xele.@module = "Title Block" Select xele

            ' The query can match several Title Block Options elements, and the names from all of
            ' them go into one list.
            For Each xele As XElement In xNames.Elements("Names")
                For Each xname As XElement In xele.Elements("Name")
                    mTitleBlockList.Add(xname.Value)
                Next
            Next
            ' Reset first so the property is empty when no attribute is described as Drawing
            ' Scale.
            mScaleAttributeName = ""
            For Each xele As XElement In xNames.Elements("Attributes")
                For Each xattrib In xele.Elements("Attribute")
                    If xattrib.@description = "Drawing Scale" Then
                        mScaleAttributeName = xattrib.Value
                        ' Exit For leaves only the inner loop, so a match under a later Attributes
                        ' element overwrites an earlier one.
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' New and Import are turned on, while Edit and Delete stay off until the next selection change
    ''' in a list turns them on.
    ''' </summary>
    Public Sub AllowEdit() Implements IOptions.AllowEdit

        Me.lbTextHeights.Enabled = True
        Me.lbTextWidths.Enabled = True
        Me.lbTextStyles.Enabled = True
        Me.lbTextFonts.Enabled = True

        Me.btnTHNew.Enabled = True
        Me.btnTHEdit.Enabled = False
        Me.btnTHDelete.Enabled = False

        Me.btnImport.Enabled = True

        Me.btnTWNew.Enabled = True
        Me.btnTWEdit.Enabled = False
        Me.btnTWDelete.Enabled = False

        Me.btnTSNew.Enabled = True
        Me.btnTSEdit.Enabled = False
        Me.btnTSDelete.Enabled = False

        Me.btnTFNew.Enabled = True
        Me.btnTFEdit.Enabled = False
        Me.btnTFDelete.Enabled = False

        Me.IcanEdit = True

    End Sub
    ''' <summary>
    ''' The list boxes stay enabled so entries can still be browsed, but every button is turned off
    ''' and IcanEdit is cleared, so later selections no longer enable Edit or Delete.
    ''' </summary>
    Public Sub ClearEdit() Implements IOptions.ClearEdit

        Me.lbTextHeights.Enabled = True
        Me.lbTextWidths.Enabled = True
        Me.lbTextStyles.Enabled = True
        Me.lbTextFonts.Enabled = True

        Me.btnTHNew.Enabled = False
        Me.btnTHEdit.Enabled = False
        Me.btnTHDelete.Enabled = False

        Me.btnImport.Enabled = False

        Me.btnTWNew.Enabled = False
        Me.btnTWEdit.Enabled = False
        Me.btnTWDelete.Enabled = False

        Me.btnTSNew.Enabled = False
        Me.btnTSEdit.Enabled = False
        Me.btnTSDelete.Enabled = False

        Me.btnTFNew.Enabled = False
        Me.btnTFEdit.Enabled = False
        Me.btnTFDelete.Enabled = False

        Me.IcanEdit = False

    End Sub
    ''' <summary>
    ''' Writes the four lists under the same element names LoadOptions reads, so the result can be
    ''' loaded back. Each item becomes one child element, in list order.
    ''' </summary>
    Public Function SaveOptions() As XElement Implements IOptions.SaveOptions
        Dim xeOptions As XElement
        Dim xele As XElement
        Dim iCnt As Integer
        Dim xeList As XElement

        ' The empty-string content makes each container a non-self-closing element even when its
        ' list has no items.
        xeOptions = New XElement("Options", "")

        xeList = New XElement("TextHeights", "")
        For iCnt = 0 To lbTextHeights.Items.Count() - 1
            xele = New XElement("TextHeight", lbTextHeights.Items(iCnt))
            xeList.Add(xele)
        Next
        xeOptions.Add(xeList)


        xeList = New XElement("TextWidths", "")
        For iCnt = 0 To lbTextWidths.Items.Count() - 1
            xele = New XElement("TextWidth", lbTextWidths.Items(iCnt))
            xeList.Add(xele)
        Next
        xeOptions.Add(xeList)


        xeList = New XElement("TextStyles", "")
        For iCnt = 0 To lbTextStyles.Items.Count() - 1
            xele = New XElement("TextStyle", lbTextStyles.Items(iCnt))
            xeList.Add(xele)
        Next
        xeOptions.Add(xeList)


        xeList = New XElement("TextFonts", "")
        For iCnt = 0 To lbTextFonts.Items.Count() - 1
            xele = New XElement("TextFont", lbTextFonts.Items(iCnt))
            xeList.Add(xele)
        Next
        xeOptions.Add(xeList)

        SaveOptions = xeOptions
    End Function
    ''' <summary>
    ''' Returns an empty TextDimValues element, so this control adds no extra values.
    ''' </summary>
    Public Function SaveAdditionalOptions() As XElement Implements IOptions.SaveAdditionalOptions
        SaveAdditionalOptions = New XElement("TextDimValues", "")

    End Function
    ''' <summary>
    ''' Appends the dialog's value at the end of the list only when the dialog returns OK; any
    ''' exception is swallowed without a message.
    ''' </summary>
    Private Sub btnTHNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTHNew.Click

        Try
            Using frmTextSize As New frmTextSize("Text Height")
                If frmTextSize.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.lbTextHeights.Items.Add(frmTextSize.TextValue)
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The first selected index is used both to seed the dialog and to write the result back, so
    ''' the edited value replaces the entry in place and keeps its position. Nothing happens when no
    ''' entry is selected.
    ''' </summary>
    Private Sub btnTHEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTHEdit.Click

        Try
            If Me.lbTextHeights.SelectedIndices.Count > 0 Then
                Using frmTextSize As New frmTextSize("Text Height")
                    frmTextSize.TextValue = Me.lbTextHeights.Items(Me.lbTextHeights.SelectedIndices(0))
                    If frmTextSize.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Me.lbTextHeights.Items(Me.lbTextHeights.SelectedIndices(0)) = frmTextSize.TextValue
                    End If
                End Using
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as btnTHNew_Click, for the widths list.
    ''' </summary>
    Private Sub btnTWNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTWNew.Click

        Try
            Using frmTextSize As New frmTextSize("Text Width")
                If frmTextSize.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.lbTextWidths.Items.Add(frmTextSize.TextValue)
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as btnTHEdit_Click, for the widths list.
    ''' </summary>
    Private Sub btnTWEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTWEdit.Click

        Try
            If Me.lbTextWidths.SelectedIndices.Count > 0 Then
                Using frmTextSize As New frmTextSize("Text Height")
                    frmTextSize.TextValue = Me.lbTextWidths.Items(Me.lbTextWidths.SelectedIndices(0))
                    If frmTextSize.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Me.lbTextWidths.Items(Me.lbTextWidths.SelectedIndices(0)) = frmTextSize.TextValue
                    End If
                End Using
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes only the first selected entry; if several are selected, the rest stay.
    ''' </summary>
    Private Sub btnTHDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTHDelete.Click
        Try
            If Me.lbTextHeights.SelectedIndices.Count > 0 Then
                Me.lbTextHeights.Items.RemoveAt(Me.lbTextHeights.SelectedIndices(0))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same as btnTHDelete_Click, for the widths list.
    ''' </summary>
    Private Sub btnTWDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTWDelete.Click
        Try
            If Me.lbTextWidths.SelectedIndices.Count > 0 Then
                Me.lbTextWidths.Items.RemoveAt(Me.lbTextWidths.SelectedIndices(0))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Styles and fonts use frmTextValues rather than frmTextSize; otherwise the flow matches
    ''' btnTHNew_Click.
    ''' </summary>
    Private Sub btnTSNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTSNew.Click

        Try
            Using frmTextValues As New frmTextValues("Text Style")
                If frmTextValues.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.lbTextStyles.Items.Add(frmTextValues.TextValue)
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same as btnTSNew_Click, for the fonts list.
    ''' </summary>
    Private Sub btnTFNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTFNew.Click

        Try
            Using frmTextValues As New frmTextValues("Text Font")
                If frmTextValues.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.lbTextFonts.Items.Add(frmTextValues.TextValue)
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same in-place replacement as btnTHEdit_Click, for the styles list.
    ''' </summary>
    Private Sub btnTSEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTSEdit.Click

        Try
            If Me.lbTextStyles.SelectedIndices.Count > 0 Then
                Using frmTextValues As New frmTextValues("Text Style")
                    frmTextValues.TextValue = Me.lbTextStyles.Items(Me.lbTextStyles.SelectedIndices(0))
                    If frmTextValues.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Me.lbTextStyles.Items(Me.lbTextStyles.SelectedIndices(0)) = frmTextValues.TextValue
                    End If
                End Using
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same in-place replacement as btnTHEdit_Click, for the fonts list.
    ''' </summary>
    Private Sub btnTFEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTFEdit.Click

        Try
            If Me.lbTextFonts.SelectedIndices.Count > 0 Then
                Using frmTextValues As New frmTextValues("Text Font")
                    frmTextValues.TextValue = Me.lbTextFonts.Items(Me.lbTextFonts.SelectedIndices(0))
                    If frmTextValues.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Me.lbTextFonts.Items(Me.lbTextFonts.SelectedIndices(0)) = frmTextValues.TextValue
                    End If
                End Using
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes only the first selected style.
    ''' </summary>
    Private Sub btnTSDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTSDelete.Click
        Try
            If Me.lbTextStyles.SelectedIndices.Count > 0 Then
                Me.lbTextStyles.Items.RemoveAt(Me.lbTextStyles.SelectedIndices(0))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes only the first selected font.
    ''' </summary>
    Private Sub btnTFDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTFDelete.Click
        Try
            If Me.lbTextFonts.SelectedIndices.Count > 0 Then
                Me.lbTextFonts.Items.RemoveAt(Me.lbTextFonts.SelectedIndices(0))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Turns on Edit and Delete for heights only when an entry is selected and IcanEdit is set, and
    ''' turns off those of the other three lists, so the enabled buttons belong to the list last
    ''' clicked. The other lists keep their own selection.
    ''' </summary>
    Private Sub lbTextHeights_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTextHeights.SelectedIndexChanged

        If Me.lbTextHeights.SelectedIndices.Count > 0 And Me.IcanEdit Then
            Me.btnTHEdit.Enabled = True
            Me.btnTHDelete.Enabled = True
        Else
            Me.btnTHEdit.Enabled = False
            Me.btnTHDelete.Enabled = False
        End If

        Me.btnTWEdit.Enabled = False
        Me.btnTWDelete.Enabled = False

        Me.btnTFEdit.Enabled = False
        Me.btnTFDelete.Enabled = False

        Me.btnTSEdit.Enabled = False
        Me.btnTSDelete.Enabled = False

    End Sub
    ''' <summary>
    ''' Mirrors lbTextHeights_SelectedIndexChanged for the widths list.
    ''' </summary>
    Private Sub lbTextWidths_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTextWidths.SelectedIndexChanged

        If Me.lbTextWidths.SelectedIndices.Count > 0 And Me.IcanEdit Then
            Me.btnTWEdit.Enabled = True
            Me.btnTWDelete.Enabled = True
        Else
            Me.btnTWEdit.Enabled = False
            Me.btnTWDelete.Enabled = False
        End If

        Me.btnTHEdit.Enabled = False
        Me.btnTHDelete.Enabled = False

        Me.btnTFEdit.Enabled = False
        Me.btnTFDelete.Enabled = False

        Me.btnTSEdit.Enabled = False
        Me.btnTSDelete.Enabled = False

    End Sub
    ''' <summary>
    ''' Mirrors lbTextHeights_SelectedIndexChanged for the styles list.
    ''' </summary>
    Private Sub lbTextStyles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTextStyles.SelectedIndexChanged

        If Me.lbTextStyles.SelectedIndices.Count > 0 And Me.IcanEdit Then
            Me.btnTSEdit.Enabled = True
            Me.btnTSDelete.Enabled = True
        Else
            Me.btnTSEdit.Enabled = False
            Me.btnTSDelete.Enabled = False
        End If

        Me.btnTHEdit.Enabled = False
        Me.btnTHDelete.Enabled = False

        Me.btnTWEdit.Enabled = False
        Me.btnTWDelete.Enabled = False

        Me.btnTFEdit.Enabled = False
        Me.btnTFDelete.Enabled = False

    End Sub
    ''' <summary>
    ''' Mirrors lbTextHeights_SelectedIndexChanged for the fonts list.
    ''' </summary>
    Private Sub lbTextFonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTextFonts.SelectedIndexChanged

        If Me.lbTextFonts.SelectedIndices.Count > 0 And Me.IcanEdit Then
            Me.btnTFEdit.Enabled = True
            Me.btnTFDelete.Enabled = True
        Else
            Me.btnTFEdit.Enabled = False
            Me.btnTFDelete.Enabled = False
        End If

        Me.btnTHEdit.Enabled = False
        Me.btnTHDelete.Enabled = False

        Me.btnTWEdit.Enabled = False
        Me.btnTWDelete.Enabled = False

        Me.btnTSEdit.Enabled = False
        Me.btnTSDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Returns True at the first entry that is "*" or equals Font ignoring case; for example, entry
    ''' "Arial" accepts "ARIAL". An empty list accepts nothing, and a "*" anywhere in the list
    ''' accepts every font.
    ''' </summary>
    Friend Function IsTextFontValid(ByVal Font As String) As Boolean
        Dim TFont As String
        Dim retval As Boolean

        retval = False
        For Each TFont In Me.lbTextFonts.Items
            If TFont = "*" Then
                retval = True
                Exit For
            End If
            If TFont.ToLowerInvariant = Font.ToLowerInvariant Then
                retval = True
                Exit For
            End If
        Next

        Return retval

    End Function

    ''' <summary>
    ''' Same rule as IsTextFontValid, applied to the styles list.
    ''' </summary>
    Friend Function IsTextStyleValid(ByVal sTextStyle As String) As Boolean
        Dim sTS As String
        Dim retval As Boolean

        retval = False
        For Each sTS In Me.lbTextStyles.Items
            If sTS = "*" Then
                retval = True
                Exit For
            End If
            If sTS.ToLowerInvariant = sTextStyle.ToLowerInvariant Then
                retval = True
                Exit For
            End If
        Next
        Return retval
    End Function

    ''' <summary>
    ''' TextHeight is rounded to one decimal, with halves rounded away from zero, and must equal an
    ''' entry exactly. For example, 2.46 becomes 2.5 and matches entry "2.5", while an entry with
    ''' two decimals such as "2.55" can never equal a one-decimal value.
    ''' </summary>
    Friend Function IsTextHeightValid(ByVal TextHeight As Double) As Boolean

        Dim retval As Boolean
        Dim findValue As Double
        Dim TH As String

        retval = False

        Try
            ' An exception while scanning is swallowed, and the function returns False because no
            ' match has been recorded yet.
            For Each TH In Me.lbTextHeights.Items
                If TH = "*" Then
                    retval = True
                    Exit For
                End If
                ' Parsing uses the current culture. An entry that cannot be parsed is skipped.
                If Not Double.TryParse(TH, findValue) Then Continue For

                If Math.Round(TextHeight, 1, MidpointRounding.AwayFromZero) = findValue Then
                    retval = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Each numeric height entry is multiplied by the number after the last colon of ScaleFactor
    ''' and compared with TextHeight rounded to one decimal. For "1:50" the scale is 50, so entry
    ''' "2.5" gives 125, and a TextHeight of 124.96 rounds to 125.0 and matches. Without a colon,
    ''' the whole string is taken as the scale.
    ''' </summary>
    Friend Function IsScaledTextHeightValid(ByVal TextHeight As Double, ByVal ScaleFactor As String) As Boolean

        Dim retval As Boolean
        Dim findValue As Double
        Dim TH As String
        Dim scaleval As Double
        Dim heightval As Double
        Dim scalecomp As String

        retval = False
        ' This runs before the Try, so a Nothing ScaleFactor throws to the caller.
        scalecomp = ScaleFactor.Substring(ScaleFactor.LastIndexOf(":") + 1)
        scaleval = 0.0
        heightval = 0.0

        Try
            For Each TH In Me.lbTextHeights.Items
                If TH = "*" Then
                    retval = True
                    Exit For
                End If
                If Not Double.TryParse(TH.Trim, heightval) Then Continue For
                ' The scale is parsed inside the loop. A non-numeric scale throws on the first
                ' numeric entry, so only a "*" met before that point can return True.
                scaleval = Convert.ToDouble(scalecomp.Trim)
                findValue = scaleval * heightval
                If Math.Round(TextHeight, 1, MidpointRounding.AwayFromZero) = findValue Then
                    retval = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' TextWidth converted to a Double must equal a numeric entry exactly; "0.8" matches an entry
    ''' "0.80" because both parse to the same value. A "*" entry accepts any width.
    ''' </summary>
    Friend Function IsTextWidthValid(ByVal TextWidth As String) As Boolean
        Dim TW As String
        Dim retval As Boolean
        Dim TWnum As Double
        Dim TWentry As Double

        retval = False
        ' TextWidth is parsed outside any Try, so a non-numeric width throws to the caller. A
        ' non-numeric list entry is skipped.
        TWnum = Convert.ToDouble(TextWidth)

        For Each TW In Me.lbTextWidths.Items
            TW = String.Format(TW, "0.0000")
            If TW = "*" Then
                retval = True
                Exit For
            End If
            If Double.TryParse(TW, TWentry) AndAlso TWentry = TWnum Then
                retval = True
                Exit For
            End If
        Next

        Return retval
    End Function

    ''' <summary>
    ''' Case-insensitive search of the title block names loaded by LoadOptions; returns False when
    ''' the list is empty.
    ''' </summary>
    Friend Function ContainsTitleBlockName(ByVal name As String)
        Dim titleBlockName As String

        For Each titleBlockName In mTitleBlockList
            If titleBlockName.ToLowerInvariant() = name.ToLowerInvariant Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns a new list copied in display order, so changing it does not affect the list box.
    ''' </summary>
    Friend Function GetWidthList() As List(Of String)
        Dim Retval As New List(Of String)
        Dim sWidth As String

        For Each sWidth In Me.lbTextWidths.Items
            Retval.Add(sWidth)
        Next

        Return Retval
    End Function

    ''' <summary>
    ''' Copy of the heights list in display order.
    ''' </summary>
    Friend Function GetHeightList() As List(Of String)
        Dim Retval As New List(Of String)
        Dim sValue As String

        For Each sValue In Me.lbTextHeights.Items
            Retval.Add(sValue)
        Next

        Return Retval
    End Function

    ''' <summary>
    ''' Copy of the styles list in display order.
    ''' </summary>
    Friend Function GetStyleList() As List(Of String)
        Dim Retval As New List(Of String)
        Dim sValue As String

        For Each sValue In Me.lbTextStyles.Items
            Retval.Add(sValue)
        Next

        Return Retval
    End Function

    ''' <summary>
    ''' Copy of the fonts list in display order.
    ''' </summary>
    Friend Function GetFontList() As List(Of String)
        Dim Retval As New List(Of String)
        Dim sValue As String

        For Each sValue In Me.lbTextFonts.Items
            Retval.Add(sValue)
        Next

        Return Retval
    End Function

    ''' <summary>
    ''' Reads a comma-separated file whose first row names the columns, and uses only the KEY and
    ''' VALUE columns, matched after quotes are removed and letters are upper-cased. In each row,
    ''' KEY sets the current key and VALUE is trimmed and, if not blank, appended to the list for
    ''' TEXTHEIGHT, TEXTWIDTH, TEXTSTYLE or TEXTFONT; other keys are ignored. For example, header
    ''' "Key","Value" and row "TextHeight"," 2.5" add "2.5" to the heights list.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim sKey As String
        Dim sValue As String
        Dim headers() As String
        Dim fields() As String
        Dim icnt As Integer

        ' sKey carries over between rows, so if the header puts VALUE before KEY, each value is
        ' filed under the previous row's key.
        sKey = ""
        ' Suggests this file name in the dialog; the user may still pick any file.
        OpenFileDialog1.FileName = "Entity_Options.txt"

        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Dim lists() As ListBox = {lbTextHeights, lbTextWidths, lbTextStyles, lbTextFonts}
            ' Snapshots each list's items, in the same order as lists, so the Catch can restore
            ' all four.
            Dim before()() As Object = lists.Select(Function(list) list.Items.Cast(Of Object).ToArray()).ToArray()
            Try
                ' All four lists are cleared before the file is read. If the read fails, the lists
                ' are put back as they were and the user is told.
                Me.lbTextHeights.Items.Clear()
                Me.lbTextWidths.Items.Clear()
                Me.lbTextStyles.Items.Clear()
                Me.lbTextFonts.Items.Clear()


                Using sr As New System.IO.StreamReader(OpenFileDialog1.FileName)

                    ' An empty file makes ReadLine return Nothing, so Split throws and the lists
                    ' are restored.
                    headers = sr.ReadLine().Split(","c)
                    For icnt = 0 To headers.Count() - 1
                        headers(icnt) = Replace(headers(icnt), """", "")
                        headers(icnt) = headers(icnt).ToUpper
                    Next

                    Do Until sr.EndOfStream
                        fields = sr.ReadLine().Split(","c)
                        ' Loops over the header's column count. A data row with fewer fields
                        ' throws an index error, which fails the import. Splitting is on every
                        ' comma, so a quoted value that contains a comma is split in two.
                        For icnt = 0 To headers.Count() - 1
                            sValue = fields(icnt).Replace("""", "")
                            Select Case headers(icnt)
                                Case "KEY"
                                    sKey = sValue
                                Case "VALUE"
                                    ' Keys are compared upper-cased, so "textheight" and
                                    ' "TextHeight" both count.
                                    If sKey.ToUpper = "TEXTWIDTH" Then
                                        If sValue.Trim <> "" Then
                                            Me.lbTextWidths.Items.Add(sValue.Trim)
                                        End If
                                    End If
                                    If sKey.ToUpper = "TEXTHEIGHT" Then
                                        If sValue.Trim <> "" Then
                                            Me.lbTextHeights.Items.Add(sValue.Trim)
                                        End If
                                    End If
                                    If sKey.ToUpper = "TEXTSTYLE" Then
                                        If sValue.Trim <> "" Then
                                            Me.lbTextStyles.Items.Add(sValue.Trim)
                                        End If
                                    End If
                                    If sKey.ToUpper = "TEXTFONT" Then
                                        If sValue.Trim <> "" Then
                                            Me.lbTextFonts.Items.Add(sValue.Trim)
                                        End If
                                    End If
                                Case Else
                            End Select
                        Next
                    Loop
                End Using
            Catch ex As Exception
                ' Each list is cleared again before AddRange, which drops any rows read before the
                ' failure.
                For i As Integer = 0 To lists.Length - 1
                    lists(i).Items.Clear()
                    lists(i).Items.AddRange(before(i))
                Next
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try
        End If


    End Sub


End Class
