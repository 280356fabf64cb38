Imports MapWinGIS
Imports System.IO
Imports System.Globalization
Public Class Form1


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' fenetre ouvrir fichier tps
        OpenFileDialog1.Filter = "Fichiers TPS(*.tps)|*.tps"
        OpenFileDialog1.Title = "Choisir un Fichier TPS"


        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim path As String = OpenFileDialog1.FileName  ' Recupere le chemin du fichier
            Dim s1 As New StreamReader(path)

            Dim nbEntities As Long = 0
            Dim ligne As String
            Dim posUpper As Integer
            Dim nbImages As Long

            Dim nbVar As Long
            Dim tabVar() As String


            Dim VarTab As Boolean = False
            Dim IdTexte As Boolean

            Dim s2 As StreamReader
            Dim s3 As StreamReader
            Dim s4 As StreamReader
            Dim tabVarValue(,) As String
            Dim tabVarvaluestr As String

            Dim pointval() As String
            Dim index As Long
            Dim index1 As Long

            Dim i1 As Long

            Dim i2 As Long
            Dim maxIdLength As Integer
            Dim i4 As Long
            Dim index2 As Long




            ' compte le nombre de variables
            Do Until s1.EndOfStream
                ligne = s1.ReadLine()
                posUpper = ligne.IndexOf("VARIABLES=")
                Dim posLower As Integer = ligne.IndexOf("variables=")
                ' IndexOf = 0 means the line starts with the keyword, and only the all-upper and
                ' all-lower spellings match. The count is taken from the first VARIABLES line
                ' only, e.g. "VARIABLES=A=1,B=2" gives 2.
                If posUpper = 0 Or posLower = 0 Then
                    nbVar = Split(Strings.Right(ligne, Len(ligne) - 10), ",").Length()
                    Exit Do
                End If
            Loop
            s1.Close()
            ' Each pass opens a new reader because the earlier one stopped partway through the
            ' file.
            s2 = New StreamReader(path)
            Do Until s2.EndOfStream ' compte le nbr de lignes dans le ficier
                ligne = s2.ReadLine()
                nbEntities = nbEntities + 1
                'compte a chaque ligne
                posUpper = ligne.IndexOf("LM=")
                Dim posLower As Integer = ligne.IndexOf("lm=")
                If posUpper = 0 Or posLower = 0 Then
                    nbImages = nbImages + 1
                End If
            Loop
            s2.Close()
            s3 = New StreamReader(path)
            Do Until s3.EndOfStream
                ligne = s3.ReadLine()
                If ligne.IndexOf("LM=") = 0 Or ligne.IndexOf("lm=") = 0 Then
                    ' Only the first LM= line sets nbpoints, and every image is read with that
                    ' same count, e.g. "LM=12" gives 12.
                    nbpoints = Long.Parse(Strings.Right(ligne, Len(ligne) - 3)) ' met nbr de points par image
                    Exit Do
                End If
            Loop
            s3.Close()



            ' The line count is replaced by images times points per image, e.g. 5 LM= lines with
            ' LM=12 give 60 points.
            nbEntities = nbImages * nbpoints ' nombre total de points


            ' The upper bound is nbEntities, so each array has nbEntities + 1 slots and the last
            ' slot stays unused; the loops below only fill indexes 0 to nbEntities - 1.
            ReDim points(nbEntities, 2) ' variable majproject donnant les points importés et leur numero
            ReDim ID(nbEntities) ' variable majproject donnant l'id de l'image pour chaque point
            ReDim idstrings(nbEntities) 'variable majproject donnant les id de la colonne 2 si les id sont des strings
            ReDim tabVarValue(nbEntities, nbVar - 1) 'valeurs des variables dans l'ordre

            IdTexte = False




            'met les points dans une tableau pour les placer dans la carte
            index1 = 0
            s4 = New StreamReader(path)
            Do Until s4.EndOfStream
                ligne = s4.ReadLine()
                If ligne.IndexOf("LM=") = 0 Or ligne.IndexOf("lm=") = 0 Then
                    ' The nbpoints lines right after an LM= line are the coordinates. They are
                    ' split on single spaces and only the first two tokens are kept, as strings,
                    ' for x and y.
                    For i1 = 0 To nbpoints - 1

                        ligne = s4.ReadLine()
                        ' creation des points
                        pointval = ligne.Split(" ")
                        points(index1, 0) = pointval(0)
                        points(index1, 1) = pointval(1)
                        ' The point number restarts at 0 for each image.
                        points(index1, 2) = i1 ' variable majproject donne le numero de point
                        index1 = index1 + 1
                    Next

                End If
            Loop
            s4.Close()

            index = 0
            Dim strID As String
            Dim s5 As StreamReader
            Dim intID As Integer
            Dim strIDnew As String
            Dim s6 As StreamReader


            Dim length As Integer


            ' pour donner un id aux points 
            s5 = New StreamReader(path)
            Do Until s5.EndOfStream
                ligne = s5.ReadLine()
                If ligne.IndexOf("ID=") = 0 Or ligne.IndexOf("id=") = 0 Then
                    strIDnew = Strings.Right(ligne, Len(ligne) - 3)
                    If IsNumeric(strIDnew) = True Then
                        intID = Integer.Parse(strIDnew)
                        For ip = 0 To nbpoints - 1
                            ID(index) = intID
                            index = index + 1
                        Next
                    Else
                        IdTexte = True
                    End If
                End If
            Loop
            s5.Close()
            ' One non-numeric ID switches every image to a running code 0, 1, 2 in file order,
            ' overwriting the numeric codes.
            If IdTexte = True Then 'pour donner un identifiant à chaque point 
                index2 = 0
                Dim s7 As New StreamReader(path)
                Dim iid As Integer = 0
                Do Until s7.EndOfStream
                    ligne = s7.ReadLine()
                    If ligne.IndexOf("ID=") = 0 Or ligne.IndexOf("id=") = 0 Then
                        For ip = 0 To nbpoints - 1
                            ID(index2) = iid
                            index2 = index2 + 1
                        Next
                        iid = iid + 1
                    End If
                Loop
                s7.Close()
            End If

            ' pour remplir la dernière colonne
            i2 = 0
            maxIdLength = 0
            If IdTexte = True Then
                Dim s8 As New StreamReader(path)
                Do Until s8.EndOfStream
                    ligne = s8.ReadLine()
                    If ligne.IndexOf("ID=") = 0 Or ligne.IndexOf("id=") = 0 Then
                        strID = Strings.Right(ligne, Len(ligne) - 3)
                        length = strID.Length
                        ' The longest text ID sets the width of the IDtps field.
                        If length > maxIdLength Then 'longueur max des id pour dimensionner la colonne
                            maxIdLength = length
                        End If
                        For i4 = 0 To nbpoints - 1
                            idstrings(i2) = strID
                            i2 = i2 + 1
                        Next
                    End If
                Loop
                s8.Close()
            End If

            Dim i5 As Long = 0

            s6 = New StreamReader(path)

            Do Until s6.EndOfStream
                ligne = s6.ReadLine()
                If ligne.IndexOf("VARIABLES=") = 0 Or ligne.IndexOf("variables=") = 0 Then
                    VarTab = True
                    tabVar = Split(Strings.Right(ligne, Len(ligne) - 10), ",") 'tableau des variables
                    ' The same variable line is copied to every point of the image, still in
                    ' "name=value" form, and is trimmed when written.
                    For i2 = 0 To nbpoints - 1
                        For i6 As Integer = 0 To tabVar.Length - 1
                            tabVarValue(i5, i6) = tabVar(i6)
                        Next
                        i5 = i5 + 1
                    Next
                End If
            Loop
            s6.Close()


            Dim tabstr(nbEntities) As String

            'creation des strings qui composent la maj pour chaque point
            For i7 = 0 To nbEntities - 1
                ' This is the text form read by Shape.CreateFromString, where the leading 1
                ' matches SHP_POINT.
                tabstr(i7) = "1;" & points(i7, 0) & "|" & points(i7, 1) & "|" 'creation des strings pour créer les points
            Next

            importTPS.CreateNew("", ShpfileType.SHP_POINT)
            importTPS.EditAddField("CodePoint", FieldType.INTEGER_FIELD, 0, 10)
            importTPS.EditAddField("CodeImage", FieldType.INTEGER_FIELD, 0, 10)


            If IdTexte = True Then ' Entre dans cette boucle si les id sont des textes
                importTPS.EditAddField("IDtps", FieldType.STRING_FIELD, 0, maxIdLength)
            End If

            If VarTab = True Then ' si le tableau variable existe pour le fichier choisi
                For k = 0 To tabVar.Length - 1
                    ' The field name is the text before the first "=", with spaces turned into
                    ' underscores and cut to the 10-character DBF name limit, e.g. "Body Length=5"
                    ' gives "Body_Lengt".
                    Dim tabName As String = Strings.Left(tabVar(k), tabVar(k).IndexOf("="))
                    tabName = tabName.Replace(" ", "_")
                    tabName = Strings.Left(tabName, 10)
                    importTPS.EditAddField(tabName, FieldType.STRING_FIELD, 0, 50) 'ajout des champs des variables

                Next
            End If


            'boucle qui permet d'importer la mise à jour
            For sh = 0 To nbEntities - 1

                Dim pnt As New Shape
                pnt.CreateFromString(tabstr(sh))
                importTPS.EditAddShape(pnt)
                importTPS.EditCellValue(0, sh, points(sh, 2)) ' rentre les codes des nouveaux points
                importTPS.EditCellValue(1, sh, ID(sh)) ' le code de l'image dans la 2nde colonne
                If IdTexte = True Then
                    importTPS.EditCellValue(2, sh, idstrings(sh))

                End If

                ' Variable columns come after CodePoint, CodeImage and the optional IDtps, so they
                ' start at 2 or 3; this must follow the order of the EditAddField calls.
                If VarTab = True Then
                    Dim a As Long
                    If IdTexte = False Then
                        a = 2
                    Else
                        a = 3
                    End If
                    For k = 0 To tabVar.Length - 1
                        tabVarvaluestr = tabVarValue(sh, k) 'cur => string
                        If Not tabVarvaluestr Is Nothing Then
                            ' This keeps the text after the first "=", e.g. "AGE=12": IndexOf
                            ' gives 3, so valueLength = 6 - 4 = 2 and the last 2 characters are "12".
                            Dim valueLength As Integer = tabVarvaluestr.Length - (tabVarvaluestr.IndexOf("=") + 1)
                            tabVarvaluestr = Strings.Right(tabVarvaluestr, valueLength)
                            importTPS.EditCellValue(a, sh, tabVarvaluestr)
                        End If
                        a = a + 1
                    Next
                End If
            Next


            Dim tb As System.Data.DataTable


            Dim dr As System.Data.DataRow
            tb = New System.Data.DataTable

            'Defining the datatable column structure For the first column of the datagridview
            ' The grid is a one-time copy of the layer's fields and cells and does not follow
            ' later edits to the layer.
            For iField As Integer = 0 To importTPS.NumFields - 1
                tb.Columns.Add(importTPS.Field(iField).Name)
            Next iField

            'Filling the data grid view with the rows of first shapefile details
            For iShape As Integer = 0 To importTPS.NumShapes - 1
                dr = tb.NewRow()
                For iField As Integer = 0 To importTPS.NumFields - 1
                    dr(iField) = importTPS.CellValue(iField, iShape)
                Next iField
                tb.Rows.Add(dr)
            Next iShape
            DataGridView1.DataSource = tb
            DataGridView1.ClearSelection()

            AxMap1.AddLayer(importTPS, True)

            ' Links and export stay disabled until now because they read points and importTPS.
            Button7.Enabled = True
            Button8.Enabled = True
        End If

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Lien
        Button7.Enabled = False
        Button8.Enabled = False

        ' The en-US culture makes "." the decimal separator when coordinate strings become Double
        ' and when they are written back in link strings.
        Application.CurrentCulture = New CultureInfo("EN-US")

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        AxMap1.CursorMode = tkCursorMode.cmPan
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        AxMap1.CursorMode = tkCursorMode.cmZoomIn
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        AxMap1.CursorMode = tkCursorMode.cmZoomOut
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        AxMap1.ZoomToMaxExtents()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        OpenFileDialog1.Filter = "Fichiers SHP(*.shp)|*.shp"
        SaveFileDialog1.Title = "Exporter un Fichier SHP"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim path As String = SaveFileDialog1.FileName
            ' A chosen name "out" produces out.shp and out_link.shp.
            Dim pathlink As String = path & "_link.shp"
            path = path & ".shp"

            If importTPS.SaveAs(path, Nothing) And shplink.SaveAs(pathlink, Nothing) Then
                MsgBox("Exportation terminée")
            Else
                MsgBox("L'exportation a échoué")
            End If
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        'chargement des links depuis shapefiles
        OpenFileDialog1.Filter = "Fichiers NTS(*.nts)|*.nts"
        OpenFileDialog1.Title = "Choisir un Fichier NTS"
        Dim ligne As String
        Dim nbrel As Integer

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim path2 As String = OpenFileDialog1.FileName  ' Recupere le chemin du fichier
            Dim s1 As New StreamReader(path2)

            While Not s1.EndOfStream
                ligne = s1.ReadLine()
                ' Empty lines and lines starting with a double or single quote are skipped. The
                ' first other line is the header: token 2 is the dimension count and token 1 is the
                ' number of links.
                If ligne <> "" AndAlso ligne.Substring(0, 1) <> """" AndAlso ligne.Substring(0, 1) <> "'" Then
                    Dim str As String() = ligne.Split(" ")
                    If str(2) = 3 Then
                        MsgBox("Le programme ne traite pas les données en 3D")
                        s1.Close()
                        Exit Sub
                    End If

                    nbrel = str(1)

                    Exit While
                End If
            End While
            s1.Close()

            ' Index 0 holds the header line, so the links are read from index 1 to nbrel.
            Dim tabstr3(nbrel) As String
            Dim s2 As New StreamReader(path2)
            Dim ii As Integer = 0

            While Not s2.EndOfStream
                ligne = s2.ReadLine()
                If ligne <> "" AndAlso ligne.Substring(0, 1) <> """" AndAlso ligne.Substring(0, 1) <> "'" Then ' Ignore les lignes commençant par un guillemets
                    tabstr3(ii) = ligne
                    ii = ii + 1
                End If
            End While
            s2.Close()


            shplink.CreateNew("", ShpfileType.SHP_POLYLINE)
            Dim i As Integer = 0
            Dim fieldlink As MapWinGIS.Field

            fieldlink = New MapWinGIS.Field
            fieldlink.Name = "Code"
            fieldlink.Type = FieldType.INTEGER_FIELD

            shplink.EditInsertField(fieldlink, 0, Nothing)

            'pour créer les liaisons
            For lien As Integer = 1 To nbrel

                Dim strlink() As String = tabstr3(lien).Split(" ")

                Dim xA As Double
                Dim yA As Double
                Dim xD As Double
                Dim yD As Double

                ' Landmark numbers in the link file start at 1. They index the first image's
                ' points, so a link "3 7" joins points(2) and points(6).
                xA = points((strlink(0) - 1), 0)
                yA = points((strlink(0) - 1), 1)
                xD = points((strlink(1) - 1), 0)
                yD = points((strlink(1) - 1), 1)

                Dim lk As New Shape
                Dim strlk As String

                ' The leading 3 matches SHP_POLYLINE, and the line is built from the two endpoints
                ' in order.
                strlk = "3;0;" & xA.ToString & "|" & yA.ToString & "|" & xD.ToString & "|" & yD.ToString & "|"


                lk.CreateFromString(strlk)
                shplink.EditAddShape(lk)
                ' The Code field stores the zero-based order of the link.
                shplink.EditCellValue(0, i, i)
                i = i + 1

            Next

            ' In this color integer, 255 is pure red.
            shplink.DefaultDrawingOptions.LineColor = 255

            AxMap1.AddLayer(shplink, True)

            MsgBox("La première image (code d'image " & ID(0) & ") est utilisée comme configuration modèle pour les liaisons.")
        End If


    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Process.Start("Licence TPStoSHP.pdf")
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        A_propos.Show()
    End Sub
End Class
