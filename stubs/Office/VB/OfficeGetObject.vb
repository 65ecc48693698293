' Stand-in for the VB run-time member GetObject(PathName, Class), which under Mono cannot attach to a
' running program. A VB project that links this file (with no Namespace, it lands in the project's
' root namespace) has its unqualified GetObject(…) calls bound here instead of to
' Microsoft.VisualBasic.Interaction.GetObject: GetObject(, "X.Application") returns the running Office
' stand-in application, or fails with error 429 when none runs, as GetObject does.
Friend Module OfficeGetObject

    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Return OfficeStandIn.RunningObjects.GetActive(PathName, [Class])
    End Function

End Module
