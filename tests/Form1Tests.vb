''' <summary>
''' Drives Form1 through xUnit facts by setting control values and raising the form's own event
''' methods through reflection, then asserting on the texts, labels and drawn image that its
''' handlers produce. Find, Raise and Leave are the shared path: a control is looked up by name, its
''' text is set, and its protected On... method is invoked so the form's handlers run as if the user
''' had acted. Drawing tests show the form first and use Draw to pick scale and font before clicking
''' the display button. Pump and SaveImage keep the message loop running, so that clipboard requests
''' and modal dialogs are answered on this thread.
''' </summary>
Public Class Form1Tests

    Private Shared Function Find(ByVal form As Form1, ByVal name As String) As Control
        ' Searches nested containers too; an unknown name leaves an empty array, so indexing it
        ' fails the test instead of returning Nothing.
        Return form.Controls.Find(name, True)(0)
    End Function

    ' Raises an event through the control's protected On... method, as the user's action would.
    Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        ' The protected method is looked up on Control, not on the target's type, and takes a
        ' single EventArgs, so each event raised here must have that shape.
        GetType(Control).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' Sets the text and then raises LostFocus without moving real focus, which is what the form's
    ''' recompute handlers react to.
    ''' </summary>
    Private Shared Sub Leave(ByVal form As Form1, ByVal name As String, ByVal text As String)
        Find(form, name).Text = text
        Raise(Find(form, name), "OnLostFocus", EventArgs.Empty)
    End Sub

    Private Shared Function Labels(ByVal form As Form1) As String
        Return Find(form, "lblDisplayStaggeredStepAcross").Text & " " & Find(form, "lblDisplayStaggeredStepAround").Text & " " & Find(form, "lblDisplayCutToCutWidth").Text
    End Function

    ''' <summary>
    ''' True means the form's KeyPress handler set Handled and so rejected the key.
    ''' </summary>
    Private Shared Function Typed(ByVal box As Control, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        Raise(box, "OnKeyPress", e)
        Return e.Handled
    End Function

    <Fact>
    Public Sub StartOpensWindowAndLoadFillsCutWidth()
        Using form As New Form1()
            Dim cutWidth As Control = Find(form, "lblDisplayCutToCutWidth")
            Dim afterLoad As String = Nothing
            ' Cleared first so the value read in Load proves that Load itself wrote it.
            cutWidth.Text = ""
            ' Read before the first text box's GotFocus, which fills the label too.
            AddHandler form.Load, Sub() afterLoad = cutWidth.Text
            form.Show()
            Assert.True(form.Visible)
            Assert.Equal("Nested Part Layout", form.Text)
            ' Load reads the designer's step across, .99592952; GotFocus then recomputes it from the advance.
            Assert.Equal("2.991859", afterLoad)
            Assert.Equal("2.991858", cutWidth.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PartDiameterSetsAdvanceAndLabels()
        Using form As New Form1()
            Leave(form, "txtPartDiameter", "2.5")
            Assert.Equal("2.65", Find(form, "txtAdvance").Text)
            ' The expected labels fit step across = advance × 0.8660254, step around = advance /
            ' 2, cut width = 2 × step across + diameter: 2.65 × 0.8660254 = 2.294967, 2 × 2.294967
            ' + 2.5 = 7.089934.
            Assert.Equal("2.294967 1.325 7.089934", Labels(form))
            ' A blank diameter is put back to its previous value and the advance is not
            ' recomputed.
            Leave(form, "txtPartDiameter", "")
            Assert.Equal("2.5", Find(form, "txtPartDiameter").Text)
            Assert.Equal("2.65", Find(form, "txtAdvance").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SpaceSetsAdvanceAndBlankSpaceIsZero()
        Using form As New Form1()
            Leave(form, "txtSpacing", ".5")
            Assert.Equal("1.5", Find(form, "txtAdvance").Text)
            ' 1.5 × 0.8660254 = 1.299038 and 2 × 1.299038 + 1 = 3.598076.
            Assert.Equal("1.299038 0.75 3.598076", Labels(form))
            ' Blank spacing is written back as 0, leaving the advance equal to the diameter alone,
            ' 1.0.
            Leave(form, "txtSpacing", "")
            Assert.Equal("0", Find(form, "txtSpacing").Text)
            Assert.Equal("1.0", Find(form, "txtAdvance").Text)
            Assert.Equal("0.8660254 0.5 2.732051", Labels(form))
            Leave(form, "txtSpacing", ".")
            Assert.Equal("0", Find(form, "txtSpacing").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AdvanceSetsSpaceAndBlankOrZeroFallsBackToDiameter()
        Using form As New Form1()
            Leave(form, "txtAdvance", "1.5")
            Assert.Equal("0.5", Find(form, "txtSpacing").Text)
            Assert.Equal("1.299038 0.75 3.598076", Labels(form))
            ' Each blank case first restores a nonzero spacing, so it starts from a state the
            ' fallback must change.
            For Each blank As String In New String() {"", ".", "0"}
                Leave(form, "txtSpacing", ".15")
                Leave(form, "txtAdvance", blank)
                Assert.Equal("1.0", Find(form, "txtAdvance").Text)
                Assert.Equal("0", Find(form, "txtSpacing").Text)
                Assert.Equal("0.8660254 0.5 2.732051", Labels(form))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub NumberAcrossRecomputesCutWidthUnlessStepIsEmpty()
        Using form As New Form1()
            ' Changing Value raises ValueChanged; five across gives 4 × 0.99592952 + 1 = 4.983718.
            CType(Find(form, "numNoAcross"), NumericUpDown).Value = 5
            Assert.Equal("4.983718", Find(form, "lblDisplayCutToCutWidth").Text)
            ' With the step label empty the recompute is skipped, so the cut width keeps its old
            ' value.
            Find(form, "lblDisplayStaggeredStepAcross").Text = ""
            CType(Find(form, "numNoAcross"), NumericUpDown).Value = 4
            Assert.Equal("4.983718", Find(form, "lblDisplayCutToCutWidth").Text)
        End Using
    End Sub

    <Fact>
    Public Sub TypingLetsDigitsBackspaceAndOneDotThrough()
        Using form As New Form1()
            For Each name As String In New String() {"txtPartDiameter", "txtSpacing", "txtAdvance", "txtMaterialWidth"}
                Dim box As TextBox = Find(form, name)
                ' A digit passes through and a letter is swallowed in every numeric box.
                Assert.False(Typed(box, "7"c))
                Assert.True(Typed(box, "a"c))
            Next
            Dim diameter As TextBox = Find(form, "txtPartDiameter")
            ' Backspace, character 8, must pass so that text can still be edited.
            Assert.False(Typed(diameter, ChrW(8)))
            diameter.Text = "12"
            Assert.False(Typed(diameter, "."c))
            diameter.Text = "1.2"
            ' The selection covers only the first digit, so the existing dot would stay and a
            ' second one is refused.
            diameter.Select(0, 1)
            Assert.True(Typed(diameter, "."c))
            ' With everything selected the typed dot replaces the old one, so it is allowed.
            diameter.SelectAll()
            Assert.False(Typed(diameter, "."c))
        End Using
    End Sub

    <Fact>
    Public Sub FocusOrClickSelectsAll()
        Using form As New Form1()
            For Each name As String In New String() {"txtPartDiameter", "txtSpacing", "txtAdvance"}
                For Each method As String In New String() {"OnGotFocus", "OnClick"}
                    Dim box As TextBox = Find(form, name)
                    ' An empty selection first, so a full-length selection can only come from the
                    ' handler.
                    box.Select(0, 0)
                    Raise(box, method, EventArgs.Empty)
                    Assert.Equal(box.Text.Length, box.SelectionLength)
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Pumps messages on this thread so form events and clipboard requests are served while
    ''' waiting; returns the final state of done, False on timeout.
    ''' </summary>
    Private Shared Function Pump(ByVal done As Func(Of Boolean), ByVal seconds As Double) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return done()
    End Function

    Private Shared Function Draw(ByVal form As Form1, ByVal scale As String, ByVal font As String) As Size
        ' Scale and font are radio buttons, and checking one clears the others in its group.
        CType(Find(form, scale), RadioButton).Checked = True
        CType(Find(form, font), RadioButton).Checked = True
        CType(Find(form, "btnDisplayGraphic"), Button).PerformClick()
        ' The size of the image the click drew is what the size tests compare.
        Return CType(Find(form, "PictureBox1"), PictureBox).Image.Size
    End Function

    <Fact>
    Public Sub DisplayGraphicDrawsIntoPictureBox()
        Using form As New Form1()
            form.Show()
            Draw(form, "rdb1to1", "rdbFnt10")
            Dim picture As PictureBox = Find(form, "PictureBox1")
            Dim image As Bitmap = picture.Image
            Assert.Equal(image.Size, picture.Size)
            Assert.Same(Find(form, "pnlPictureBox"), picture.Parent)
            Dim black As Integer = 0
            For x As Integer = 0 To image.Width - 1
                For y As Integer = 0 To image.Height - 1
                    If image.GetPixel(x, y).ToArgb() = Color.Black.ToArgb() Then black += 1
                Next
            Next
            ' At least 1000 black pixels shows lines were drawn; at most a quarter of the image
            ' shows it was not flooded black.
            Assert.InRange(black, 1000, image.Width * image.Height \ 4)
            ' A blank material width is drawn as zero.
            Find(form, "txtMaterialWidth").Text = ""
            Draw(form, "rdb1to1", "rdbFnt10")
            Assert.Equal("0", Find(form, "txtMaterialWidth").Text)
        End Using
    End Sub

    <Fact>
    Public Sub DrawingSizeFollowsScaleFontAndNumberAcross()
        Using form As New Form1()
            form.Show()
            Dim previous As Size = Draw(form, "rdb2to1", "rdbFnt10")
            ' Scales are listed from largest to smallest, so each drawing must be strictly smaller
            ' than the one before; the scale name labels a failure.
            For Each scale As String In New String() {"rdb1to1", "rdb1to2", "rdb1to4"}
                Dim size As Size = Draw(form, scale, "rdbFnt10")
                Assert.True(size.Width < previous.Width AndAlso size.Height < previous.Height, scale)
                previous = size
            Next
            Dim small As Size = Draw(form, "rdb1to1", "rdbFnt8")
            Dim large As Size = Draw(form, "rdb1to1", "rdbFnt14")
            ' A larger font alone must enlarge the drawing in both directions.
            Assert.True(small.Width < large.Width AndAlso small.Height < large.Height)
            CType(Find(form, "numNoAcross"), NumericUpDown).Value = 4
            ' One more part widens the drawing by one step across, 0.9959 x 75 pixels at 1:1.
            Assert.InRange(Draw(form, "rdb1to1", "rdbFnt14").Width - large.Width, 74, 76)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnDrawingPutsItOnClipboard()
        Using form As New Form1()
            form.Show()
            Draw(form, "rdb1to1", "rdbFnt10")
            Raise(Find(form, "PictureBox1"), "OnClick", EventArgs.Empty)
            ' The form takes the X selection when it next pumps its messages.
            Pump(Function() False, 0.5)
            ' Asks xclip which formats the clipboard owner offers; PIXMAP and BITMAP show an image
            ' is on offer.
            Dim xclip As New ProcessStartInfo("xclip", "-selection clipboard -o -t TARGETS")
            xclip.UseShellExecute = False
            xclip.RedirectStandardOutput = True
            Using run As Process = Process.Start(xclip)
                ' Read asynchronously before waiting, so the pipe is drained while the form pumps
                ' and answers the X request on this same thread.
                Dim output As Threading.Tasks.Task(Of String) = run.StandardOutput.ReadToEndAsync()
                ' Waiting without pumping would block, since the form could not answer xclip's
                ' request until this thread returned to its message loop.
                Assert.True(Pump(Function() run.HasExited, 10), "xclip got no answer")
                Assert.Contains("PIXMAP", output.Result)
                Assert.Contains("BITMAP", output.Result)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Depth-first and pre-order: each control is yielded before its own children.
    ''' </summary>
    Private Shared Iterator Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandchild As Control In Descendants(child)
                Yield grandchild
            Next
        Next
    End Function

    ' Clicks Save Image and answers the modal dialog from a timer that ticks inside its message
    ' loop: types the file name and presses the button. A dialog still open after ten seconds is
    ' closed, so that a broken job fails instead of hanging.
    Private Shared Sub SaveImage(ByVal form As Form1, ByVal fileName As String, ByVal button As String)
        Dim deadline As Date = Now.AddSeconds(10)
        Using timer As New Timer()
            ' A WinForms timer ticks on the UI thread, so it still fires while ShowDialog runs its
            ' own loop.
            timer.Interval = 200
            AddHandler timer.Tick, Sub()
                                       For Each dialog As Form In Application.OpenForms
                                           If Not dialog.Modal Then Continue For
                                           If Now > deadline Then
                                               dialog.Close()
                                           Else
                                               ' The editable drop-down combo box is taken as the
                                               ' file name field.
                                               Descendants(dialog).OfType(Of ComboBox)().First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                               ' Access-key ampersands are stripped so a plain
                                               ' caption such as Save matches.
                                               Descendants(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                                           End If
                                           ' Only the first modal form is handled on each tick.
                                           Return
                                       Next
                                   End Sub
            timer.Start()
            ' Returns only after the dialog closes, and then Using disposes the timer.
            CType(Find(form, "btnSaveImage"), Button).PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SaveImageWritesDrawingToChosenFileAndCancelWritesNothing()
        ' A random folder keeps runs apart and lets the cancel case expect an empty folder.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Try
            Using form As New Form1()
                form.Show()
                Draw(form, "rdb1to1", "rdbFnt10")
                Dim saved As String = IO.Path.Combine(folder, "layout.png")
                SaveImage(form, saved, "Save")
                ' Using releases the file before it is deleted.
                Using image As New Bitmap(saved)
                    Assert.Equal(CType(Find(form, "PictureBox1"), PictureBox).Image.Size, image.Size)
                End Using
                ' Removing the saved file leaves the folder empty, so any file found next must
                ' have come from the cancelled save.
                IO.File.Delete(saved)
                SaveImage(form, IO.Path.Combine(folder, "cancelled.png"), "Cancel")
                Assert.Empty(IO.Directory.GetFiles(folder))
            End Using
        Finally
            ' Recursive delete in Finally clears the folder even when an assertion fails.
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
