Namespace Contracts
''' <summary>
''' Unlike IExport and IProgressOperation, an import is cancelled by setting the Canceled property
''' rather than by calling a method. ImportMessage also takes two strings instead of a text and two
''' Doubles, so a callback written for the progress contracts cannot be reused here.
''' </summary>
Public Interface IImport
    ''' <summary>
    ''' This function runs the check on the file, must be implemented in async method.
    ''' It is used to :
    ''' 1. verify if file has been already imported
    ''' 2. control that the file is in a correct format
    '''
    ''' </summary>
    ''' <param name="fileName">
    ''' Path of the file to check
    ''' </param>
    ''' <param name="msgErrore">
    ''' Error message related to the check of the file.
    ''' </param>
    ''' <returns>
    ''' Specifies if file can be imported, or it has problems,
    ''' or it has been already imported
    ''' </returns>
    ''' <remarks></remarks>
    Function CheckFile(fileName As String, ByRef IDImport As String, ByRef msgErrore As String) As Utils.ImportState

    ''' <summary>
    ''' Running the import on the file
    ''' </summary>
    ''' <param name="fileName">
    ''' Path of the file to import
    ''' </param>
    ''' <remarks>
    ''' Throws exception if a problem has been occured inserting the file on the db
    ''' </remarks>
    Sub ExecuteImport(fileName As String)

    ''' <summary>
    ''' It returns a DataTable with the result of the import
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ImportResume() As DataTable

    ''' <summary>
    ''' Delete all previous import with ID, including its records in the import table
    ''' </summary>
    ''' <param name="ID">ID of the import to delete</param>
    ''' <remarks></remarks>
    Sub DeleteImport(ID As String)

    ''' <summary>
    ''' Returns the ID indecating the column with ID for the import
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property IDColumn As String

    ''' <summary>
    ''' Inviato ogni volta che si ha un messaggio da visualizzare all'utente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ImportMessage As Action(Of String, String)

    ''' <summary>
    ''' Indica il set di colonne da utilizzare per mostrare un resume
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ImportResumeDisplayColumns As List(Of Utils.ImportResumeColum)

    ''' <summary>
    ''' Indica il numero di errori verificatisi durante l'ultimo import
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ErrorsNumber As Integer

    ''' <summary>
    ''' Blocca l'operazione di import
    ''' </summary>
    ''' <remarks></remarks>
    Property Canceled As Boolean

    ''' <summary>
    ''' This enum is nested in the interface, so it is referenced as IImport.CurrentImportOperation.
    ''' Its values are implicit from zero, so an unset variable reads as Working, not NotPerformed,
    ''' and inserting a member renumbers every member after it.
    ''' </summary>
    Enum CurrentImportOperation
        Working
        CompletedSuccesfully
        CompletedWithErrror
        NotPerformed
        CleaningOldImport
    End Enum
End Interface
End Namespace
