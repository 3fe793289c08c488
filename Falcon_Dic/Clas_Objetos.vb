''' <summary>
''' Pedaços dos nomes dos controles, com que as telas acham um controle pelo outro e chamam de volta.
''' </summary>
Public Class Clas_Objetos
    ''' <summary>Prefixo das caixas de id ("txt_Id_Tuc").</summary>
    Public Const CO_TextBox_Id As String = "txt_Id_"
    ''' <summary>Prefixo dos botões de pesquisa ("btn_Localiza_Tuc").</summary>
    Public Const CO_Button_Search As String = "btn_Localiza_"
    ''' <summary>O tratador público dos botões de pesquisa das sub-tabelas, nas telas.</summary>
    Public Const CO_Method_Button_Search_Sub_Tables As String = "btn_Localiza_Sub_Tabelas_Click"
End Class
