Module Module1
#Disable Warning BC40000 ' Le type ou le membre est obsolète. Pour plus d'informations, consultez « https://go.microsoft.com/fwlink/?linkid=14202 ».
    ''' <summary>
    ''' One shared instance each, created when the module is first used.
    ''' </summary>
    Public importTPS As New MapWinGIS.Shapefile()
    Public shplink As New MapWinGIS.Shapefile()
#Enable Warning BC40000 ' Le type ou le membre est obsolète. Pour plus d'informations, consultez « https://go.microsoft.com/fwlink/?linkid=14202 ».

    ''' <summary>
    ''' These arrays stay Nothing until ReDim sizes them.
    ''' </summary>
    Public nbpoints As Long, points(,) As Double, ID() As Integer, idstrings() As String

End Module
