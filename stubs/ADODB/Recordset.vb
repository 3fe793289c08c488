' Substitui o ADO (ADODB.Recordset, COM) para o Falcon_Pat: guarda as linhas que o servidor
' MariaDB devolveu e as lê uma a uma, como um cursor estático do lado do cliente.
Public Class Recordset
    Private iTabela As DataTable
    Private iPosicao As Integer

    Public Sub New()
    End Sub

    Friend Sub New(pTabela As DataTable)
        iTabela = pTabela
    End Sub

    ''' <summary>
    ''' 1 (adStateOpen) com linhas lidas, 0 (adStateClosed) fechado.
    ''' </summary>
    Public ReadOnly Property State As Integer
        Get
            Return If(iTabela Is Nothing, 0, 1)
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return iTabela.Rows.Count
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return iPosicao >= iTabela.Rows.Count
        End Get
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(iTabela, iPosicao)
        End Get
    End Property

    Public Sub MoveNext()
        iPosicao += 1
    End Sub

    Public Sub Close()
        iTabela = Nothing
    End Sub
End Class

''' <summary>
''' Os campos da linha corrente: Fields("id").Value ou Fields!id.Value (DBNull para NULL).
''' </summary>
Public Class Fields
    Private ReadOnly iTabela As DataTable
    Private ReadOnly iPosicao As Integer

    Public Sub New()
    End Sub

    Friend Sub New(pTabela As DataTable, pPosicao As Integer)
        iTabela = pTabela
        iPosicao = pPosicao
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return iTabela.Columns.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Name As String) As Field
        Get
            Return Item(iTabela.Columns(Name).Ordinal)
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As Field
        Get
            Return New Field(iTabela, Index, iPosicao)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly iTabela As DataTable
    Private ReadOnly iIndice As Integer
    Private ReadOnly iPosicao As Integer

    Public Sub New()
    End Sub

    Friend Sub New(pTabela As DataTable, pIndice As Integer, pPosicao As Integer)
        iTabela = pTabela
        iIndice = pIndice
        iPosicao = pPosicao
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return iTabela.Columns(iIndice).ColumnName
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            Return iTabela.Rows(iPosicao)(iIndice)
        End Get
    End Property
End Class
