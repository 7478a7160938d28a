' Stand-in for the other modules' code service (TALMEBEX.CodeController): injected into the presenters, never called.
Imports TALMEBEX.CodeController.Interface.Services

Namespace TALMEBEX.CodeController.Interface.Services

    ''' <summary>
    ''' The code tables service; the module asks for it but calls none of its members.
    ''' </summary>
    Public Interface ICodeService
    End Interface

End Namespace

Namespace TALMEBEX.CodeController.Services

    Public Class CodeService
        Implements ICodeService
    End Class

End Namespace
