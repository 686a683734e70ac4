' A company-selection form that lists every MySQL schema whose name starts with the global table
' prefix plus an underscore, shows each one with its logo, and opens the chosen company. When only
' one company is listed, it enters that company automatically. Choosing a company runs USE on that
' schema and checks the user's permission in `nss`.`usuarios_empresas`. It then loads the
' company's data into shared globals and onto frmPrincipal. The USE has to run first, because
' CarregaDadosEmpresa reads the unqualified `empresa` table.
Imports System.IO
Imports ADODB
Imports Modulos.classMySQL
Imports Modulos.classPrincipal

Public Class frmSelecionarRegional

#Region "-- Declarações para o tema do Listview:"
  Public Declare Unicode Function SetWindowTheme Lib "uxtheme.dll" (hWnd As IntPtr,
                                                                    textSubAppName As String,
                                                                    textSubIdList As String) As Integer

#End Region

#Region "-- Eventos do Formulario"

  Private Sub frmSelecionarRegional_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      e.SuppressKeyPress = True ' suppress the key being sent to application
      Me.Close()
    End If
  End Sub

  Private Sub frmSelecionarRegional_Load(sender As Object, e As EventArgs) Handles MyBase.Load
#Region "-- Definina o estilo para o listview"
    ' The "explorer" theme gives the list the Explorer look.
    Modulos.classPrincipal.SetWindowTheme(lvEmpresas.Handle, "explorer", Nothing)
#End Region

    ' listarEmpresas may click btSelecionar itself, so the form can already be closed by the time
    ' Load returns.
    listarEmpresas()

  End Sub

  ''' <summary>
  ''' Needs exactly one selected item, because SelectedIndices(0) is read without a check.
  ''' SelectedIndexChanged keeps the button enabled only in that state.
  ''' </summary>
  Private Sub btSelecionar_Click(sender As Object, e As EventArgs) Handles btSelecionar.Click
    Dim Sql As String = ""
    Dim rs As New ADODB.Recordset

    'Define o Banco de Dados para uso:
    mySqlDataBase = strPrefixoTabelas & "_" & LCase(lvEmpresas.Items(lvEmpresas.SelectedIndices(0)).Text)
    ' Doubles any backtick so the name stays one quoted identifier. For example, prefix "cont" and
    ' item "ABC" give USE `cont_abc`.
    Executar("USE `" & Replace(strPrefixoTabelas & "_" & LCase(lvEmpresas.Items(lvEmpresas.SelectedIndices(0)).Text), "`", "``") & "`", True, True, 0)

    '-- Guarda o nome da empresa selecionada:
    strBancoDados = strPrefixoTabelas & "_" & LCase(lvEmpresas.SelectedItems(0).Text)
    strNomeEmpresa = LCase(lvEmpresas.Items(lvEmpresas.SelectedIndices(0)).Text)

    ' Users with id 0, or with ids of 999 and above, skip the permission check entirely.
    If usuario.id > 0 And usuario.id < 999 Then 'Limita o acesso do usuário as empresas autorizadas:
      Sql = "SELECT `empresa`, `id_permissao` "
      Sql = Sql & "FROM `nss`.`usuarios_empresas` "
      Sql = Sql & "WHERE `id_usuario` = " & usuario.id & " "
      Sql = Sql & "AND `empresa` = '" & Replace(LCase(strNomeEmpresa), "'", "''") & "' "

      ' A failed query, a missing row and a false id_permissao all end the same way. Each shows
      ' the message, disables the button, closes the recordset and exits without loading data, but
      ' the USE above has already switched the database.
      If Consultar(Sql, rs, True) Then
        If rs.RecordCount > 0 Then
          If rs("id_permissao").Value Then
            frmPrincipal.Show()
          Else
            MsgBox("Você não tem permissão para acessar a empresa selecionada!",
                   MsgBoxStyle.Exclamation)
            btSelecionar.Enabled = False
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            Exit Sub
          End If
        Else
          MsgBox("Você não tem permissão para acessar a empresa selecionada!",
                 MsgBoxStyle.Exclamation)
          btSelecionar.Enabled = False
          If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
          Exit Sub
        End If
      Else
        MsgBox("Você não tem permissão para acessar a empresa selecionada!",
               MsgBoxStyle.Exclamation)
        btSelecionar.Enabled = False
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        Exit Sub
      End If

    End If

    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

    'Busca os Dados da Empresa
    CarregaDadosEmpresa()


    frmPrincipal.labelNomeEmpresa.Text = strRazaoSocial

    ' Owner must have been set by the code that shows this form.
    Me.Owner.Refresh()
    Close()

  End Sub

  ''' <summary>
  ''' End stops the whole application, not just this form.
  ''' </summary>
  Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
    End
  End Sub
#End Region

#Region "-- Funções e Sub-rotinas:"
  Private Sub listarEmpresas()
    Dim Sql As String = ""
    Dim rs As New ADODB.Recordset

    imgListEmpresa.Images.Clear()
    lvEmpresas.Items.Clear()

    Sql = "SELECT `SCHEMA_NAME` "
    Sql = Sql & "FROM `information_schema`.`SCHEMATA` "
    ' With prefix "cont", this becomes LEFT(`SCHEMA_NAME`, 5) = 'cont_'.
    Sql = Sql & "WHERE LEFT(`SCHEMA_NAME`, " & Len(strPrefixoTabelas) + 1 & ") = '" & Replace(strPrefixoTabelas, "'", "''") & "_' "
    Sql = Sql & "ORDER BY `SCHEMA_NAME` "

    If Consultar(Sql, rs, True) Then
      If rs.RecordCount > 0 Then
        Do While Not rs.EOF
          ' Schemas ending in "_teste" are listed only for user id 0; every other matching schema
          ' is listed for all users.
          If (Microsoft.VisualBasic.Right(rs("schema_name").Value, 6) = "_teste" And (usuario.id = 0)) Or
             (Not Microsoft.VisualBasic.Right(rs("schema_name").Value, 6) = "_teste") Then
            ' Mid from Len(prefix)+2 removes the prefix and its underscore, so "cont_abc" becomes
            ' "abc". That text, uppercased, is both the image key and the item text.
            Dim imgLogo As Image = getLogoEmpresa(Mid(rs("schema_name").Value, Len(strPrefixoTabelas) + 2))
            ' A blank bitmap stands in for a missing logo, which keeps Images.Count - 1 matched to
            ' the item's image index.
            If imgLogo Is Nothing Then imgLogo = New Bitmap(imgListEmpresa.ImageSize.Width, imgListEmpresa.ImageSize.Height)
            imgListEmpresa.Images.Add(UCase(Mid(rs("schema_name").Value, Len(strPrefixoTabelas) + 2)), imgLogo)
            lvEmpresas.Items.Add(UCase(Mid(rs("schema_name").Value, Len(strPrefixoTabelas) + 2)), imgListEmpresa.Images.Count - 1)
          End If

          rs.MoveNext()

        Loop
      End If

    End If
    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()


    ' Preselecting the first item fires SelectedIndexChanged, which enables btSelecionar.
    If lvEmpresas.Items.Count > 0 Then lvEmpresas.Items(0).Selected = True

    'Se o Banco estiver selecionado e houver apenas 1 empresa, entra direto:
    If lvEmpresas.Items.Count = 1 And lvEmpresas.SelectedItems.Count = 1 Then
      'Define o nome do banco de dados para a empresa selecionada: 
      strBancoDados = strPrefixoTabelas & "_" & lvEmpresas.SelectedItems(0).Text

      '-- Clica no botão "Selecionar
      btSelecionar.PerformClick()

    End If

  End Sub

  Private Sub lvEmpresas_Click(sender As Object, e As EventArgs) Handles lvEmpresas.Click
    ' Assumes the click landed on an item; with no selection, SelectedItems(0) throws.
    strBancoDados = strPrefixoTabelas & "_" & lvEmpresas.SelectedItems(0).Text
    btSelecionar.Enabled = True

  End Sub

  Private Sub CarregaDadosEmpresa()
    Dim Sql As String = ""
    Dim rs As New ADODB.Recordset

    ' Uses only the first row of `empresa` in the database chosen by the earlier USE.
    Sql = "SELECT `id_empresa`, `razao_social`, `logotipo` "
    Sql = Sql & "FROM `empresa` "

    If Consultar(Sql, rs, True) Then

      'Busca Logotipo e Dados Gerais da Empresa:

      'Logotipo
      Dim arrImagem As Byte() = rs("logotipo").Value
      Dim msImagem As New MemoryStream(arrImagem)

      'Definições Globais:
      intNegocioEmpresa = GetConfig("empresa.Negocio", 3, Nothing, "")
      intIdEmpresa = rs("id_empresa").Value

      strRazaoSocial = rs("razao_social").Value.ToString()
      strBD_PlanoContas = GetConfig("integracao.bd.plano_contas", Nothing, Nothing, "")
      Modulos.classPrincipal.strBD_PlanoContas = strBD_PlanoContas
      frmPrincipal.Text = "Sistema de Contabilidade"

      'Logotipo:
      frmPrincipal.logoEmpresa = Bitmap.FromStream(msImagem)

      ' Expects the year in the first four characters and the month in the last two. For example,
      ' "2024-03" becomes "03/2024" for display.
      Dim strAno_Mes As String = GetConfig("ano_mes", Nothing, Nothing, "")
      'Ano Contábil em Aberto:
      intAnoMesAberto = strAno_Mes

      '-- Ajusta para apresentar sem o SEPARADOR:
      strAno_Mes = Microsoft.VisualBasic.Right(strAno_Mes, 2) & "/" & Microsoft.VisualBasic.Left(strAno_Mes, 4)
      frmPrincipal.labelMesAbertoValor.Text = strAno_Mes

      '-- Datas Inicial e Final do mês em aberto:
      DataInicialAberto = "01/" & strAno_Mes
      ' Adding one month to the first day and then subtracting one day gives the last day of the
      ' open month.
      DataFinalAberto = DataInicialAberto.AddMonths(1).AddDays(-1)

      ' Only the exact text "S" turns the single chart-of-accounts mode on.
      blnPlanoUnico = IIf(GetConfig("plano_contas.unico", Nothing, Nothing, "") = "S", True, False)

    End If
    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

  End Sub


  ''' <summary>
  ''' Retorna a imagem do logotipo da empresa informada.
  ''' </summary>
  ''' <param name="nomeEmpresa">string com o nome da empresa a localizar o logotipo.</param>
  ''' <returns>Retorna uma imagem Bitmap ou Nothing caso não localize o logotipo.</returns>
  Public Function getLogoEmpresa(nomeEmpresa As String) As Image
    Dim Sql As String = ""
    Dim rs As New ADODB.Recordset

    Sql = "SELECT `logotipo` "
    ' Qualifies the table with its schema, so this works without USE and can read every listed
    ' company while the list is being built.
    Sql = Sql & "FROM `" & Replace(strPrefixoTabelas & "_" & nomeEmpresa, "`", "``") & "`.`empresa` "

    If Consultar(Sql, rs, True) Then

      'Logotipo
      Dim arrImagem As Byte() = rs("logotipo").Value
      Dim msImagem As New MemoryStream(arrImagem)
      If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

      ' Returns Nothing when the query fails, and the caller then substitutes a blank bitmap.
      Return Image.FromStream(msImagem)

    End If

    Return Nothing

  End Function

#End Region

#Region "-- Eventos"
  Private Sub lvEmpresas_DoubleClick(sender As Object, e As EventArgs) Handles lvEmpresas.DoubleClick
    ' Double-clicking enters a company only when exactly one item is selected, which is the same
    ' condition btSelecionar requires.
    If lvEmpresas.SelectedItems.Count = 1 Then
      btSelecionar.PerformClick()
    End If
  End Sub

  Private Sub lvEmpresas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvEmpresas.SelectedIndexChanged
    btSelecionar.Enabled = lvEmpresas.SelectedItems.Count = 1
  End Sub

#End Region

End Class
