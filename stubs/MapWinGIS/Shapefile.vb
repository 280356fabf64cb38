' Stand-in for the MapWinGIS ActiveX library: an in-memory layer of shapes and their attributes,
' written to disk by NetTopologySuite.IO.Esri.Shapefile.
Namespace MapWinGIS

    Public Class Shapefile
        ' Stays 0, no shape type, until CreateNew is called.
        Private shpType As ShpfileType
        Private ReadOnly fields As New List(Of Field)
        Friend ReadOnly Shapes As New List(Of Shape)
        ' One row of cell values per shape, one value per field.
        Private ReadOnly rows As New List(Of List(Of Object))

        Public Property DefaultDrawingOptions As New ShapeDrawingOptions

        Public ReadOnly Property NumFields As Integer
            Get
                Return fields.Count
            End Get
        End Property

        Public ReadOnly Property NumShapes As Integer
            Get
                Return Shapes.Count
            End Get
        End Property

        Public ReadOnly Property Field(fieldIndex As Integer) As Field
            Get
                Return fields(fieldIndex)
            End Get
        End Property

        Public Function CreateNew(fileName As String, type As ShpfileType) As Boolean
            shpType = type
            fields.Clear()
            Shapes.Clear()
            rows.Clear()
            Return True
        End Function

        Public Function EditAddField(name As String, type As FieldType, precision As Integer, width As Integer) As Integer
            Dim fieldIndex As Integer = fields.Count
            ' The precision argument is dropped in this stub, while a MapWinGIS field keeps it as
            ' its Precision.
            EditInsertField(New Field With {.Name = name, .Type = type, .Width = width}, fieldIndex, Nothing)
            Return fieldIndex
        End Function

        Public Function EditInsertField(newField As Field, ByRef fieldIndex As Integer, callback As Object) As Boolean
            fields.Insert(fieldIndex, newField)
            For Each row In rows
                row.Insert(fieldIndex, Nothing)
            Next
            Return True
        End Function

        Public Function EditAddShape(newShape As Shape) As Integer
            Shapes.Add(newShape)
            rows.Add(New List(Of Object)(New Object(fields.Count - 1) {}))
            Return Shapes.Count - 1
        End Function

        Public Function EditCellValue(fieldIndex As Integer, shapeIndex As Integer, value As Object) As Boolean
            If fields(fieldIndex).Type = FieldType.INTEGER_FIELD Then
                rows(shapeIndex)(fieldIndex) = CInt(value)
            Else
                rows(shapeIndex)(fieldIndex) = CStr(value)
            End If
            Return True
        End Function

        Public Function CellValue(fieldIndex As Integer, shapeIndex As Integer) As Object
            Return rows(shapeIndex)(fieldIndex)
        End Function

        ''' <summary>
        ''' Writes path (.shp) with its .shx and .dbf. False, writing nothing, when CreateNew was never called.
        ''' </summary>
        Public Function SaveAs(path As String, callback As Object) As Boolean
            If shpType = 0 Then Return False
            Dim options As New ShapefileWriterOptions(If(shpType = ShpfileType.SHP_POINT, ShapeType.Point, ShapeType.PolyLine))
            For Each f In fields
                If f.Type = FieldType.INTEGER_FIELD Then
                    options.AddNumericInt32Field(f.Name)
                Else
                    options.AddCharacterField(f.Name, f.Width)
                End If
            Next
            Dim factory As New GeometryFactory()
            Using writer = NetTopologySuite.IO.Esri.Shapefile.OpenWrite(path, options)
                For s = 0 To Shapes.Count - 1
                    writer.Geometry = Shapes(s).ToGeometry(factory)
                    For f = 0 To fields.Count - 1
                        writer.Fields(f).Value = rows(s)(f)
                    Next
                    writer.Write()
                Next
            End Using
            Return True
        End Function
    End Class

End Namespace
