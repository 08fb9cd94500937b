' Describes one product: its numeric ID, registry key path and value names, executable and
' database file names, and the IDs of related products. ProductID is an Integer, and callers
' compare it against ProductType values.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Public Class ProductInfo

    Public Enum ProductType
        Gedat = 2
        LeggiDatiICI = 3
        LeggiRedditi = 4
        LeggiTarsu = 5
        LeggiDocfa = 6
        LeggiRuolo = 7
        LeggiCatasto = 8
        FacilityTares = 9
        LeggiDatiTares = 11
        EntiNonCommerciali = 14
    End Enum

    Public Property ProductID As Integer

    Public Property Name As String
    Public Property PathConfig As String
    Public Property LinkRegistryName As String
    Public Property ProductEXE As String
    Public Property ProductDB As String
    Public Property ConnectionRegistryName As String
    Public Property DatabasePassword As String
    Public Property ImagePath As String

    ''' <summary>
    ''' Both lists start empty and hold product IDs as plain Integers.
    ''' </summary>
    Public Property ConnectedProducts As New List(Of Integer)
    Public Property LinkedProducts As New List(Of Integer)
    Public Property BackupFiles As String

    Public Property AppDataDBPath As String
End Class
