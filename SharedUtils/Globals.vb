Namespace Globals
''' <summary>
''' Namespace imported by EncModel's models (Coda, QuadroB); it holds nothing they call yet.
''' </summary>
Friend Module GlobalsNamespace
End Module
End Namespace
