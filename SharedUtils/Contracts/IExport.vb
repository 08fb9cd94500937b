Imports System.IO

Namespace Contracts
''' <summary>
''' Exports are started by ExecuteExport with a file name, unlike IProgressOperation, whose Start
''' takes none. ExportMessage carries a text plus two Double values, the same type as the progress
''' properties.
''' </summary>
Public Interface IExport
    ''' <summary>
    ''' Lancia l'export del file specificato
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Sub ExecuteExport(fileName As String)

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
    ''' Inviato ogni volta che si ha un messaggio da visualizzare all'utente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ExportMessage As Action(Of String, Double, Double)
    ''' <summary>
    ''' Blocca l'operazione di export
    ''' </summary>
    ''' <remarks></remarks>
    Sub Cancel()
End Interface
End Namespace
