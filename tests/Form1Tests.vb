' Form1 and Module1's layers are shared: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of TPStoSHP run through Form1 as a user runs it: buttons clicked, dialogs answered.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets a fresh Form1,
    ''' shown by the constructor and closed by Dispose.
    ''' </summary>
    Private ReadOnly form As New Form1()
    ''' <summary>
    ''' Filled by ClickAndAnswer and emptied by the timer in the same order, one answer per dialog.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of String)
    Private unexpectedDialogs As Integer
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, including inside the message loop of a modal
    ''' dialog, so it can answer a dialog while PerformClick is still blocked on it.
    ''' </summary>
    Private WithEvents answerTimer As New Timer With {.Interval = 100}

    Public Sub New()
        ' shplink is shared module state, so it is reset here or links added by an earlier test
        ' would still be counted.
        shplink = New MapWinGIS.Shapefile()
        ' Shown so the form is in Application.OpenForms, where the tick handler tells it apart
        ' from the dialogs.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
    End Sub

    ''' <summary>
    ''' Clicks the button and answers the dialogs it opens, in order: a path fills a file dialog,
    ''' Nothing clicks OK on a message box. Fails when a dialog expected was not shown, or one more was.
    ''' </summary>
    Private Sub ClickAndAnswer(button As Button, ParamArray dialogAnswers() As String)
        ' Answers are queued before the timer starts, so the first tick already finds them.
        Array.ForEach(dialogAnswers, AddressOf answers.Enqueue)
        answerTimer.Start()
        ' Returns only after the handler ends, that is after each modal dialog it opened has been
        ' closed.
        button.PerformClick()
        answerTimer.Stop()
        ' An answer left over means a dialog that was expected never opened.
        Assert.Empty(answers)
        Assert.Equal(0, unexpectedDialogs)
    End Sub

    Private Sub AnswerTimer_Tick(sender As Object, e As EventArgs) Handles answerTimer.Tick
        ' The most recently opened form is taken as the dialog on top; while it is the main form,
        ' no dialog is open yet and the tick waits for the next one.
        Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        If dialog Is form Then Return
        If answers.Count = 0 Then
            unexpectedDialogs += 1
            dialog.Close()
            Return
        End If
        Dim answer As String = answers.Dequeue()
        ' The path is typed into the dialog's focused control; a Nothing answer types nothing and
        ' only accepts, as for a message box.
        If answer IsNot Nothing Then dialog.ActiveControl.Text = answer
        ' AcceptButton must be set on every dialog answered here, or this call throws.
        dialog.AcceptButton.PerformClick()
    End Sub

    Private Shared Function Data(name As String) As String
        ' Test files are read from the test output folder.
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
    End Function

    ' A copy of a test file with one text replaced, for the branches that need another file.
    Private Shared Function ChangedCopy(name As String, oldText As String, newText As String) As String
        ' A new GUID name per call keeps tests from sharing files, and the original extension is
        ' kept.
        Dim copy As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & Path.GetExtension(name))
        ' Replace changes every occurrence of oldText, not only the first.
        File.WriteAllText(copy, File.ReadAllText(Data(name)).Replace(oldText, newText))
        Return copy
    End Function

    Private Function GridRow(index As Integer) As String
        ' Cells are joined with '|' so a whole row compares as one string, for example
        ' "0|7|12|5.5".
        Return String.Join("|", CType(form.DataGridView1.DataSource, DataTable).Rows(index).ItemArray)
    End Function

    <Fact>
    Public Sub StartDisablesLinksAndExport()
        Assert.False(form.Button7.Enabled)
        Assert.False(form.Button8.Enabled)
    End Sub

    <Fact>
    Public Sub OpenTpsFillsAttributesWithPointsAndVariables()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        Dim table = CType(form.DataGridView1.DataSource, DataTable)
        ' Point and image codes come first, then the variables; Body_Lengt has ten characters, the
        ' most a .dbf field name can hold.
        Assert.Equal({"CodePoint", "CodeImage", "AGE", "Body_Lengt"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal(6, table.Rows.Count)
        Assert.Equal("0|7|12|5.5", GridRow(0))
        Assert.Equal("2|9|14|6", GridRow(5))
        Assert.True(form.Button7.Enabled)
        Assert.True(form.Button8.Enabled)
    End Sub

    <Fact>
    Public Sub OpenTpsWithTextIdCodesImagesInFileOrder()
        ' With a text ID the table gains one column, so each row shows one more value and the ID
        ' moves to field 2.
        ClickAndAnswer(form.Button1, ChangedCopy("sample.tps", "ID=9", "ID=cde"))
        Assert.Equal("0|0|7|12|5.5", GridRow(0))
        Assert.Equal("2|1|cde|14|6", GridRow(5))
        Assert.Equal("IDtps", importTPS.Field(2).Name)
    End Sub

    <Fact>
    Public Sub OpenNtsJoinsLandmarksOfFirstImage()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        ' The .nts file fills the open dialog, then Nothing clicks OK on the one message box that
        ' follows.
        ClickAndAnswer(form.Button7, Data("sample.nts"), Nothing)
        Assert.Equal(2, shplink.NumShapes)
        Assert.Equal({New Coordinate(1.5, 2), New Coordinate(4, 6.25)}, shplink.Shapes(0).Points)
        Assert.Equal({New Coordinate(8, 1), New Coordinate(1.5, 2)}, shplink.Shapes(1).Points)
        ' Field 0 of the second link holds the value 1.
        Assert.Equal(1, shplink.CellValue(0, 1))
    End Sub

    <Fact>
    Public Sub OpenNtsSkipsEmptyLines()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        ' An empty line is inserted before the line starting "1 2", and the links read must be the
        ' same as without it.
        ClickAndAnswer(form.Button7, ChangedCopy("sample.nts", vbLf & "1 2", vbLf & vbLf & "1 2"), Nothing)
        Assert.Equal(2, shplink.NumShapes)
        Assert.Equal({New Coordinate(8, 1), New Coordinate(1.5, 2)}, shplink.Shapes(1).Points)
    End Sub

    <Fact>
    Public Sub OpenNtsIn3DShowsMessageAndAddsNoLinks()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        ' Changing the 2 to a 3 marks the file as 3D, which gives one message box and no links.
        ClickAndAnswer(form.Button7, ChangedCopy("sample.nts", "1 2 2 0", "1 2 3 0"), Nothing)
        Assert.Equal(0, shplink.NumShapes)
    End Sub

    <Fact>
    Public Sub ExportWritesPointsAndLinksShapefiles()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        ClickAndAnswer(form.Button7, Data("sample.nts"), Nothing)
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        ' The name has no extension: the points go to name.shp, .shx and .dbf, and the links to
        ' name_link.shp.
        ClickAndAnswer(form.Button8, name, Nothing)
        Assert.True(File.Exists(name & ".shx"))
        Dim points = Shapefile.ReadAllFeatures(name & ".shp")
        Assert.Equal(6, points.Length)
        ' The sixth point keeps the attributes shown in the sixth grid row.
        Assert.Equal(New Coordinate(9, 2.5), points(5).Geometry.Coordinate)
        Assert.Equal("2|9|14|6", String.Join("|", points(5).Attributes.GetValues()))
        Dim links = Shapefile.ReadAllFeatures(name & "_link.shp")
        Assert.Equal({New Coordinate(8, 1), New Coordinate(1.5, 2)}, links(1).Geometry.Coordinates)
        Assert.Equal(1, links(1).Attributes("Code"))
    End Sub

    <Fact>
    Public Sub ExportWithoutLinksWritesPoints()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        ClickAndAnswer(form.Button8, name, Nothing)
        Assert.Equal(6, Shapefile.ReadAllFeatures(name & ".shp").Length)
        ' Without links opened, no links file is written.
        Assert.False(File.Exists(name & "_link.shp"))
    End Sub

    <Fact>
    Public Sub PanAndZoomButtonsSetCursorMode()
        form.Button2.PerformClick()
        Assert.Equal(MapWinGIS.tkCursorMode.cmPan, form.AxMap1.CursorMode)
        form.Button4.PerformClick()
        Assert.Equal(MapWinGIS.tkCursorMode.cmZoomIn, form.AxMap1.CursorMode)
        form.Button6.PerformClick()
        Assert.Equal(MapWinGIS.tkCursorMode.cmZoomOut, form.AxMap1.CursorMode)
    End Sub

    <Fact>
    Public Sub ZoomToFullExtentShowsAllPoints()
        ClickAndAnswer(form.Button1, Data("sample.tps"))
        form.Button3.PerformClick()
        ' Envelope takes minX, maxX, minY, maxY, so the view spans x from 1.5 to 9 and y from 1 to
        ' 7 over all points.
        Assert.Equal(New Envelope(1.5, 9, 1, 7), form.AxMap1.Extents)
    End Sub

    <Fact>
    Public Sub AboutOpensItsWindow()
        form.Button9.PerformClick()
        ' Single fails when no About window or more than one is open.
        Dim about As Form = Application.OpenForms.OfType(Of A_propos)().Single()
        about.Close()
    End Sub

    <Fact>
    Public Sub LicenceHandsItsPdfToTheSystem()
        ' Set so that a path relative to the working directory points at the test output folder,
        ' where the PDF is expected to be found.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        ' Mono cannot open a document: access denied (5) means the file was found, 2 that it was not.
        Dim failure = Assert.Throws(Of Win32Exception)(Sub() form.Button10.PerformClick())
        Assert.Equal(5, failure.NativeErrorCode)
    End Sub
End Class
