Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Ajudas dos testes: a janela principal sobre o banco limpo, os eventos que o usuário provoca e
''' as respostas às janelas modais.
''' </summary>
Module Tela
    Private ReadOnly iFila As New Concurrent.BlockingCollection(Of Action)
    Private iThread As Threading.Thread

    ''' <summary>
    ''' Roda pAcao na única thread que tem todas as janelas dos testes, como o programa tem uma só,
    ''' e espera o fim; a falha volta a quem chamou.
    ''' </summary>
    Sub Na_Tela(pAcao As Action)
        If iThread Is Nothing Then
            iThread = New Threading.Thread(Sub()
                                               For Each lAcao In iFila.GetConsumingEnumerable
                                                   lAcao()
                                               Next
                                           End Sub) With {.IsBackground = True}
            iThread.SetApartmentState(Threading.ApartmentState.STA)
            iThread.Start()
        End If
        Dim lErro As Exception = Nothing
        Using lFim As New Threading.ManualResetEventSlim
            iFila.Add(Sub()
                          Try
                              pAcao()
                          Catch ex As Exception
                              lErro = ex
                          Finally
                              lFim.Set()
                          End Try
                      End Sub)
            lFim.Wait()
        End Using
        If lErro IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(lErro).Throw()
    End Sub

    Private iPrincipal As frm_Principal

    ''' <summary>
    ''' Uma janela principal nova, mostrada, com as tabelas do MCPSE vazias; a conexão é a que o
    ''' início do sistema abriu.
    ''' </summary>
    Function Principal() As frm_Principal
        Dim lAnterior As frm_Principal = iPrincipal
        If lAnterior Is Nothing Then modPrincipal.Iniciar()
        ' A janela nova toma o foco das telas do teste anterior antes de elas fecharem: o foco que
        ' perdem, e a pesquisa que isso faz, chega com as linhas ainda lá.
        iPrincipal = New frm_Principal
        iPrincipal.Show()
        lAnterior?.Close()
        Dim lAte As Date = Now.AddMilliseconds(300)
        Do While Now < lAte
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        For Each lTabela In {"tipo_bem", "tuc", "tensao", "fases", "material"}
            Clas_MySQL.Adodb_Connection.Execute("DELETE FROM mcpse_nss." & lTabela)
        Next
        Return iPrincipal
    End Function

    ''' <summary>Abre pelo menu da janela principal a tela do tipo dado.</summary>
    Function Abrir(Of T As Form)(pItem As Func(Of frm_Principal, ToolStripMenuItem)) As T
        pItem(Principal()).PerformClick()
        Return Aberto(Of T)(iPrincipal)
    End Function

    ''' <summary>O formulário do tipo dado que pDono tem aberto.</summary>
    Function Aberto(Of T As Form)(pDono As Form) As T
        Return pDono.OwnedForms.OfType(Of T).Single
    End Function

    ''' <summary>Provoca o evento pEvento do controle, como o usuário o faria.</summary>
    Sub Disparar(pControle As Object, pEvento As String, Optional pArgs As EventArgs = Nothing)
        pControle.GetType.GetMethod("On" & pEvento, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(pControle, {If(pArgs, EventArgs.Empty)})
    End Sub

    ''' <summary>Entra na caixa, digita pTexto e sai dela.</summary>
    Sub Digitar(pCaixa As TextBox, pTexto As String)
        Disparar(pCaixa, "GotFocus")
        pCaixa.Text = pTexto
        Disparar(pCaixa, "LostFocus")
    End Sub

    Sub Tecla(pControle As Control, pTecla As Keys)
        Disparar(pControle, "KeyDown", New KeyEventArgs(pTecla))
    End Sub

    ''' <summary>
    ''' Roda pAcao respondendo pResposta a cada janela modal (caixa de mensagem ou diálogo) que ela
    ''' abrir; devolve o texto de cada uma.
    ''' </summary>
    Function Responder(pResposta As DialogResult, pAcao As Action) As List(Of String)
        Dim lTextos As New List(Of String)
        Dim lTimer As New Timer With {.Interval = 50}
        AddHandler lTimer.Tick, Sub()
                                    For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToList
                                        If lForm.Modal AndAlso lForm.Visible AndAlso lForm.DialogResult = DialogResult.None Then
                                            lTextos.Add(Texto(lForm))
                                            lForm.DialogResult = pResposta
                                        End If
                                    Next
                                End Sub
        lTimer.Start()
        Try
            pAcao()
        Finally
            lTimer.Dispose()
        End Try
        Return lTextos
    End Function

    Private Function Texto(pForm As Form) As String
        Dim lCampo As FieldInfo = pForm.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If lCampo IsNot Nothing Then Return lCampo.GetValue(pForm)
        Return pForm.Text & vbLf & String.Join(vbLf, pForm.Controls.Cast(Of Control).Select(Function(c) c.Text))
    End Function

    ''' <summary>O primeiro valor da consulta.</summary>
    Function Valor(pSQL As String) As Object
        Dim lRst As ADODB.Recordset = Clas_MySQL.Adodb_Connection.Execute(pSQL)
        Return If(lRst.RecordCount > 0, lRst.Fields(0).Value, Nothing)
    End Function

    ''' <summary>Grava uma linha direto no banco e devolve o seu id.</summary>
    Function Inserir(pSQL As String) As Integer
        Clas_MySQL.Adodb_Connection.Execute(pSQL)
        Return CInt(Valor("SELECT LAST_INSERT_ID()"))
    End Function

    ''' <summary>Grava uma TUC direto no banco e devolve o seu id.</summary>
    Function Tuc(pCodigo As String, pDescricao As String, Optional pAtivo As Integer = 1) As Integer
        Return Inserir("INSERT INTO mcpse_nss.tuc (id_aneel, descricao, ativo) VALUES ('" & pCodigo & "', '" & pDescricao & "', " & pAtivo & ")")
    End Function

    ''' <summary>Escolhe a linha pLinha da pesquisa aberta por pDono, com um duplo clique.</summary>
    Sub Escolher(pDono As Form, pLinha As Integer)
        Dim lGrid As DataGridView = Aberto(Of Frm_Pesquisa_Simples)(pDono).Controls.OfType(Of DataGridView).Single
        lGrid.CurrentCell = lGrid.Rows(pLinha).Cells(0)
        Disparar(lGrid, "CellDoubleClick", New DataGridViewCellEventArgs(0, pLinha))
    End Sub
End Module
