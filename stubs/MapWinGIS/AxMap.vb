' Stand-in for the MapWinGIS ActiveX map control: it keeps its layers, cursor mode and extents, and draws nothing.

Namespace AxMapWinGIS

    Public Class AxMap
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly layers As New List(Of MapWinGIS.Shapefile)

        Public Property OcxState As AxHost.State
        Public Property CursorMode As MapWinGIS.tkCursorMode
        ' The rectangle shown, set by ZoomToMaxExtents.
        Public ReadOnly Property Extents As Envelope

        Public Function AddLayer(layer As MapWinGIS.Shapefile, visible As Boolean) As Integer
            layers.Add(layer)
            Return layers.Count - 1
        End Function

        Public Sub ZoomToMaxExtents()
            Dim bounds As New Envelope()
            For Each layer In layers
                For Each item In layer.Shapes
                    For Each point In item.Points
                        bounds.ExpandToInclude(point)
                    Next
                Next
            Next
            _Extents = bounds
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
