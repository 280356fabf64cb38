' Stand-in for the MapWinGIS ActiveX library: the enumerations, the field and the drawing options that TPStoSHP uses.
Namespace MapWinGIS

    ' The numbers are the shape types that start the text read by Shape.CreateFromString.
    Public Enum ShpfileType
        SHP_POINT = 1
        SHP_POLYLINE = 3
    End Enum

    Public Enum FieldType
        STRING_FIELD
        INTEGER_FIELD
    End Enum

    Public Enum tkCursorMode
        cmZoomIn
        cmZoomOut
        cmPan
    End Enum

    Public Class Field
        Public Property Name As String
        Public Property Type As FieldType
        ' Character width in the .dbf, for string fields.
        Friend Width As Integer
    End Class

    Public Class ShapeDrawingOptions
        Public Property LineColor As UInteger
    End Class

End Namespace
