' Stand-in of the host program's common context (LMWebCreatorCommon), not the host itself.
Namespace LMWebCreatorCommon.Context
    Public Class CoreCtx
        ''' <summary>True when the host edits a mobile website.</summary>
        Public Shared IsMobile As Boolean = True
    End Class
End Namespace
