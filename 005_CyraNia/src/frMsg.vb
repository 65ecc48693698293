''' <summary>
''' Progress box: shown without waiting (subStartForm ... False) while a long job runs, its
''' text set through lblMsg, and disposed by the caller when the job ends. Shared by the main
''' program and DataSource.
''' </summary>
Public Class frMsg

End Class
