' Loads a single shared settings object from an XML file in a Config folder beside the entry
' executable. The object holds support contact details and a list of product records. The first
' read of Current creates a blank instance. Its type is used to build the XmlSerializer, and it is
' then replaced by the instance read from the file. GetProductInfo searches that list by product
' ID.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Reflection
Imports SharedUtils

Public NotInheritable Class ProductSettings

  Const FILE_CONFIG = "Config\ProductSettings.xml"

#Region "Singleton"

  Shared istanza As ProductSettings

  Private Sub New()

    ' ProductList starts empty rather than Nothing, so a lookup on a blank instance finds no match
    ' instead of hitting a null list.
    ProductList = New List(Of ProductInfo)

  End Sub

  Public Shared ReadOnly Property Current() As ProductSettings
    Get

      If istanza Is Nothing Then
        Init()
      End If
      Return istanza

    End Get

  End Property

  Shared Sub Init()

    istanza = New ProductSettings()
    ' istanza must already exist here because ReadSerialization builds its serializer from
    ' istanza.GetType(). A missing or unreadable file makes this throw.
    ProductSettings.ReadSerialization()

  End Sub

  Private Shared Sub WriteSerialization()

    Dim writer As StreamWriter = _
    New StreamWriter(Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) + "\" + FILE_CONFIG)
    ' Create a new XmlSerializer instance with the type 
    ' and write the object to the file.
    Dim serializer As XmlSerializer = _
    New XmlSerializer(istanza.GetType())
    ' Writes the whole current instance to the same path that ReadSerialization reads, replacing
    ' the file's content.
    serializer.Serialize(writer, istanza)
    writer.Close()

  End Sub

  Private Shared Sub ReadSerialization()

    Dim fs As StreamReader = New StreamReader(Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) + "\" + FILE_CONFIG)

    Dim serializer As XmlSerializer = New XmlSerializer(istanza.GetType())
    istanza = CType(serializer.Deserialize(fs), ProductSettings)
    fs.Close()

  End Sub
#End Region

  Public Property AssistenzaTelefono As String

  Public Property AssistenzaNome As String

  Public Property AssistenzaMail As String

  Public Property ProductList As List(Of ProductInfo)

  Public Function GetProductInfo(productID As ProductInfo.ProductType) As ProductInfo

    ' First throws InvalidOperationException when no product has this ID. If several match, the
    ' earliest in the list wins.
    Return (From x In ProductList Where x.ProductID = productID).First

  End Function


End Class
