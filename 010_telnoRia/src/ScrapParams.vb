' Two serializable parameter classes, each of which writes its values into an IFormatter in a
' fixed order through IFormattable.Format. ScrapParams flattens every material's scrap entries
' into a stream of five values per item, and StartupParams emits a fixed command text followed by
' the printer name. Any consumer reading the stream relies on this order.
Imports System.Runtime.Serialization

<Serializable()>
<DataContractAttribute()>
Public Class ScrapParams
    Implements IFormattable

    ''' <summary>
    ''' Has no initializer, so it must be assigned before Format runs, or the For Each throws
    ''' NullReferenceException.
    ''' </summary>
    Public scrapByMaterial As List(Of MaterialScrap)

    ''' <summary>
    ''' For each material, all ScrapList items come first and then all AlternateList items. Each
    ''' item adds XDim, YDim, Qty, Priority and Cost in that order, so two items of one material
    ''' produce ten values. Accuracy is not written.
    ''' </summary>
    Public Sub Format(formatEngine As IFormatter) Implements IFormattable.Format
        For Each material As MaterialScrap In scrapByMaterial
            For Each scrapItem As Scrap In material.ScrapList
                formatEngine.AddData(scrapItem.XDim)
                formatEngine.AddData(scrapItem.YDim)
                formatEngine.AddData(scrapItem.Qty)
                formatEngine.AddData(scrapItem.Priority)
                formatEngine.AddData(scrapItem.Cost)
            Next
            For Each alternate As Scrap In material.AlternateList
                formatEngine.AddData(alternate.XDim)
                formatEngine.AddData(alternate.YDim)
                formatEngine.AddData(alternate.Qty)
                formatEngine.AddData(alternate.Priority)
                formatEngine.AddData(alternate.Cost)
            Next
        Next
    End Sub


    <Serializable()>
    <DataContractAttribute()>
    Public Class MaterialScrap
        ''' <summary>
        ''' Both lists are created with each instance, so an empty material adds no values instead
        ''' of failing.
        ''' </summary>
        Public Property ScrapList As New List(Of Scrap)
        Public Property AlternateList As New List(Of Scrap)

        Private _accuracy As Integer
        Public Property Accuracy As Integer
            Get
                Return _accuracy
            End Get
            Set(ByVal value As Integer)
                _accuracy = value
            End Set
        End Property

    End Class
End Class
<Serializable()>
<DataContractAttribute()>
Public Class StartupParams
    Implements IFormattable

    Private _PRNName As String
    Public Property PRNName As String
        Get
            Return _PRNName
        End Get
        Set(ByVal value As String)
            _PRNName = value
        End Set
    End Property
    Private _filename As String
    Public Property Filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property
    ''' <summary>
    ''' Filename is not part of the output; only the fixed command line and PRNName are written.
    ''' </summary>
    Public Sub Format(formatEngine As IFormatter) Implements IFormattable.Format
        formatEngine.AddData("RUN MAC2CODE JOB")
        formatEngine.AddData(PRNName)
    End Sub
End Class
