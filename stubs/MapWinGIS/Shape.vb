' Stand-in for the MapWinGIS ActiveX library: a shape read from its text form.
Namespace MapWinGIS

    Public Class Shape
        Friend ShapeType As ShpfileType
        ' The index in Points of the first point of each part of a polyline.
        Friend ReadOnly Parts As New List(Of Integer)
        Friend ReadOnly Points As New List(Of Coordinate)

        ''' <summary>
        ''' Reads "type;x|y|" or "type;part;...;x1|y1|x2|y2|": the shape type, the first point index
        ''' of each part, then the x|y pairs with '.' decimals. False when the text does not parse.
        ''' </summary>
        Public Function CreateFromString(text As String) As Boolean
            Dim sections() As String = text.Split(";"c)
            Dim values() As String = sections(sections.Length - 1).TrimEnd("|"c).Split("|"c)
            Dim typeNumber As Integer
            If sections.Length < 2 OrElse values.Length Mod 2 <> 0 OrElse Not Integer.TryParse(sections(0), typeNumber) Then Return False
            Dim partStarts(sections.Length - 3) As Integer
            For p = 0 To partStarts.Length - 1
                If Not Integer.TryParse(sections(p + 1), partStarts(p)) Then Return False
            Next
            Dim numbers(values.Length - 1) As Double
            For i = 0 To values.Length - 1
                If Not Double.TryParse(values(i), NumberStyles.Float, CultureInfo.InvariantCulture, numbers(i)) Then Return False
            Next
            ShapeType = CType(typeNumber, ShpfileType)
            Parts.Clear()
            Parts.AddRange(partStarts)
            Points.Clear()
            For i = 0 To numbers.Length - 1 Step 2
                Points.Add(New Coordinate(numbers(i), numbers(i + 1)))
            Next
            Return True
        End Function

        Friend Function ToGeometry(factory As GeometryFactory) As Geometry
            If ShapeType = ShpfileType.SHP_POINT Then Return factory.CreatePoint(Points(0))
            Dim lines(Parts.Count - 1) As LineString
            For p = 0 To Parts.Count - 1
                Dim last As Integer = If(p = Parts.Count - 1, Points.Count, Parts(p + 1))
                lines(p) = factory.CreateLineString(Points.GetRange(Parts(p), last - Parts(p)).ToArray())
            Next
            Return factory.CreateMultiLineString(lines)
        End Function
    End Class

End Namespace
