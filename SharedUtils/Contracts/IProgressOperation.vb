Namespace Contracts
''' <summary>
''' Start takes no arguments, so whatever the operation works on must be given to the implementation
''' before it is called. OperationCanceled and OperationAbortedByException are independent settable
''' flags. Nothing here keeps them exclusive, so callers should check both. OperationException holds
''' the exception when an abort came from one.
''' </summary>
Public Interface IProgressOperation
    ''' <summary>
    ''' Indica il valore corrent della barra di progress associata all'import
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ProgressCurrentValue As Double
    ''' <summary>
    ''' Indica il valore massimo da raggiungere per la barra di progresso
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ProgressMaxValue As Double
    ''' <summary>
    ''' Indica se l'operazione è stata cancellata dall'utente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property OperationCanceled As Boolean
    ''' <summary>
    ''' Indica se l'operazione è stata fermata inaspettatamente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property OperationAbortedByException As Boolean
    ''' <summary>
    ''' Viene passata l'eccezione mentre viene usata per interrompere l'import
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property OperationException As System.Exception

    ''' <summary>
    ''' Cancella l'operazione in corso
    ''' </summary>
    ''' <remarks></remarks>
    Sub Cancel()

    ''' <summary>
    ''' Inizia l'operazione corrente
    ''' </summary>
    ''' <remarks></remarks>
    Sub [Start]()

    ''' <summary>
    ''' Inviato ogni volta che si ha un messaggio da visualizzare all'utente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ProgressMessage As Action(Of String, Double, Double)
End Interface
End Namespace
