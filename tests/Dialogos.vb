Imports System.Reflection
Imports System.Threading

''' <summary>
''' Responde as janelas modais do programa (MsgBox, InputBox, OpenFileDialog, SaveFileDialog,
''' FolderBrowserDialog) como um usuário, sem mudar o código do programa, e guarda o texto de cada uma.
''' No Mono cada uma delas é um Form mostrado com ShowDialog e registrado em Application.OpenForms:
''' uma thread de fundo procura esses forms e manda a resposta com BeginInvoke, que roda dentro do
''' laço modal da thread que abriu a janela (qualquer que seja a thread do teste).
''' </summary>
Public Module Dialogos

    ''' <summary>Texto de cada janela respondida, na ordem: "título: mensagem" (MsgBox, InputBox;
    ''' FolderBrowserDialog: título e descrição) ou só o título (Open/SaveFileDialog); e os erros
    ''' não tratados ("Erro: ...").</summary>
    Public ReadOnly Mensagens As New List(Of String)

    Private ReadOnly fila As New Queue(Of Object)
    Private ReadOnly acoes As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly atendidos As New List(Of WeakReference)
    Private ReadOnly trava As New Object
    Private vigia As Thread

    Private Const Campos As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Liga o atendente (só a primeira chamada faz algo).</summary>
    Public Sub Iniciar()
        SyncLock trava
            If vigia IsNot Nothing Then Exit Sub
            ' um erro não tratado num evento abriria a janela de erro do Mono e prenderia o teste
            AddHandler Application.ThreadException, Sub(s, e) Registrar("Erro: " & e.Exception.GetType().Name & ": " & e.Exception.Message)
            vigia = New Thread(AddressOf Vigiar) With {.IsBackground = True, .Name = "Dialogos"}
            vigia.Start()
        End SyncLock
    End Sub

    ''' <summary>Esvazia a fila de respostas, as ações de AoAbrir e a lista de mensagens.</summary>
    Public Sub Limpar()
        SyncLock trava
            fila.Clear()
            acoes.Clear()
            Mensagens.Clear()
        End SyncLock
    End Sub

    ''' <summary>Põe respostas na fila, na ordem em que as janelas vão aparecer:
    ''' MsgBoxResult (ou DialogResult) para um MsgBox; String para InputBox, arquivo ou pasta;
    ''' Nothing para cancelar um InputBox, arquivo ou pasta.
    ''' Um MsgBox sem MsgBoxResult no começo da fila recebe OK/Sim (Retry, Ignore) e não tira nada da fila;
    ''' as outras janelas sem String/Nothing no começo da fila são canceladas.</summary>
    Public Sub Responder(ParamArray respostas As Object())
        SyncLock trava
            If respostas Is Nothing Then ' Responder(Nothing)
                fila.Enqueue(Nothing)
            Else
                For Each r In respostas
                    fila.Enqueue(r)
                Next
            End If
        End SyncLock
    End Sub

    ''' <summary>Quando um form do tipo T aparecer (p.ex. por ShowDialog), roda a ação nele, na thread
    ''' dele, dentro do seu laço modal: a ação preenche o form e clica seus botões como o usuário.
    ''' Cada chamada vale para uma vez. Um erro na ação é registrado em Mensagens e fecha o form.
    ''' Um form aberto com Show na thread do teste só é atendido enquanto o teste roda Esperar/EsperarAte.</summary>
    Public Sub AoAbrir(Of T As Form)(acao As Action(Of T))
        SyncLock trava
            acoes.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) acao(CType(f, T))))
        End SyncLock
    End Sub

    ''' <summary>Respostas e ações de AoAbrir ainda não usadas.</summary>
    Public ReadOnly Property Pendentes As Integer
        Get
            SyncLock trava
                Return fila.Count + acoes.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>Texto da última janela respondida ("" se nenhuma).</summary>
    Public ReadOnly Property UltimaMensagem As String
        Get
            SyncLock trava
                Return If(Mensagens.Count = 0, "", Mensagens(Mensagens.Count - 1))
            End SyncLock
        End Get
    End Property

    ''' <summary>Deixa a fila de eventos da janela rodar por um tempo (Application.DoEvents).</summary>
    Public Sub Esperar(Optional milissegundos As Integer = 200)
        Dim fim = Date.Now.AddMilliseconds(milissegundos)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < fim
    End Sub

    ''' <summary>Roda os eventos até a condição ser verdadeira ou o tempo acabar; devolve a condição.</summary>
    Public Function EsperarAte(condicao As Func(Of Boolean), Optional milissegundos As Integer = 10000) As Boolean
        Dim fim = Date.Now.AddMilliseconds(milissegundos)
        Do
            If condicao() Then Return True
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < fim
        Return condicao()
    End Function

    ' ---- a thread de fundo ----

    Private Sub Vigiar()
        Do
            Thread.Sleep(50)
            Try
                For Each f In FormsAbertos()
                    If Not f.IsHandleCreated OrElse Not f.Visible Then Continue For
                    Dim alvo = f
                    If EhDialogo(f) Then
                        ' o diálogo de arquivos do Mono ainda se monta depois de aparecer: espera um pouco
                        If DonoDoDialogo(f) IsNot Nothing AndAlso Not Visto(f) Then Continue For
                        If Not JaAtendido(f) Then alvo.BeginInvoke(New MethodInvoker(Sub() Agir(alvo, AddressOf Atender)))
                    Else
                        Dim acao = TiraAcao(f)
                        If acao IsNot Nothing Then alvo.BeginInvoke(New MethodInvoker(Sub() Agir(alvo, acao)))
                    End If
                Next
            Catch ex As Exception
                ' um form que fechou no meio da volta: tenta de novo na próxima
            End Try
        Loop
    End Sub

    Private ReadOnly vistos As New Dictionary(Of Form, Date)

    ''' <summary>True se o form está visível há mais de 300 ms.</summary>
    Private Function Visto(f As Form) As Boolean
        SyncLock trava
            For Each k In vistos.Keys.Where(Function(x) x.IsDisposed OrElse Not x.Visible).ToList()
                vistos.Remove(k)
            Next
            If Not vistos.ContainsKey(f) Then vistos(f) = Date.Now
            Return (Date.Now - vistos(f)).TotalMilliseconds > 300
        End SyncLock
    End Function

    Private Function FormsAbertos() As List(Of Form)
        Dim lista As New List(Of Form)
        Dim abertos = Application.OpenForms
        SyncLock abertos ' o Mono trava a mesma coleção ao incluir e tirar forms
            For Each f As Form In abertos
                lista.Add(f)
            Next
        End SyncLock
        Return lista
    End Function

    Private Function EhDialogo(f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm" OrElse DonoDoDialogo(f) IsNot Nothing OrElse CaixaDeTexto(f) IsNot Nothing
    End Function

    ''' <summary>True se o form já foi atendido nesta vez que está aberto; senão marca e devolve False.</summary>
    Private Function JaAtendido(f As Form) As Boolean
        SyncLock trava
            atendidos.RemoveAll(Function(w) Not w.IsAlive)
            If atendidos.Any(Function(w) w.Target Is f) Then Return True
            atendidos.Add(New WeakReference(f))
            Return False
        End SyncLock
    End Function

    ''' <summary>O form de um FileDialog é o mesmo a cada ShowDialog: quando ele se esconde, é esquecido.</summary>
    Private Sub Esquecer(sender As Object, e As EventArgs)
        If CType(sender, Form).Visible Then Exit Sub
        SyncLock trava
            atendidos.RemoveAll(Function(w) w.Target Is sender)
        End SyncLock
    End Sub

    ''' <summary>A primeira ação de AoAbrir para o tipo do form, se o form ainda não teve uma nesta vez.</summary>
    Private Function TiraAcao(f As Form) As Action(Of Form)
        SyncLock trava
            Dim i = acoes.FindIndex(Function(a) a.Key.IsInstanceOfType(f))
            If i < 0 OrElse JaAtendido(f) Then Return Nothing
            Dim acao = acoes(i).Value
            acoes.RemoveAt(i)
            Return acao
        End SyncLock
    End Function

    ''' <summary>O CommonDialog (FileDialog, FolderBrowserDialog) dono do form, ou Nothing.</summary>
    Private Function DonoDoDialogo(f As Form) As CommonDialog
        If f.GetType().Name <> "DialogForm" Then Return Nothing
        Return TryCast(f.GetType().GetField("owner", Campos).GetValue(f), CommonDialog)
    End Function

    ''' <summary>A caixa de texto do InputBox do Mono (um Form simples com Label, TextBox, OK e Cancel).</summary>
    Private Function CaixaDeTexto(f As Form) As TextBox
        If f.GetType() IsNot GetType(Form) OrElse f.AcceptButton Is Nothing Then Return Nothing
        Return f.Controls.OfType(Of TextBox)().FirstOrDefault()
    End Function

    ' ---- na thread da janela, dentro do seu laço modal ----

    ''' <summary>Roda a ação no form ainda aberto; um erro é registrado e fecha o form.</summary>
    Private Sub Agir(f As Form, acao As Action(Of Form))
        If f.IsDisposed OrElse Not f.Visible Then
            Esquecer(f, EventArgs.Empty)
            Exit Sub
        End If
        RemoveHandler f.VisibleChanged, AddressOf Esquecer
        AddHandler f.VisibleChanged, AddressOf Esquecer
        Try
            acao(f)
        Catch ex As Exception
            If TypeOf ex Is TargetInvocationException Then ex = ex.InnerException
            Registrar("Erro em " & f.GetType().Name & ": " & ex.GetType().Name & ": " & ex.Message)
            f.DialogResult = DialogResult.Cancel
            f.Close()
        End Try
    End Sub

    ''' <summary>Responde um MsgBox, InputBox ou diálogo de arquivo/pasta com a próxima resposta da fila.</summary>
    Private Sub Atender(f As Form)
        Dim dono = DonoDoDialogo(f)
        Dim texto As String = Nothing
        If f.GetType().Name = "MessageBoxForm" Then
            Dim botoes = CType(f.GetType().GetField("msgbox_buttons", Campos).GetValue(f), MessageBoxButtons)
            Registrar(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", Campos).GetValue(f)))
            f.DialogResult = CType(RespostaMensagem(botoes), DialogResult)
        ElseIf TypeOf dono Is FileDialog Then
            Registrar(f.Text)
            If TiraTexto(texto) Then
                Dim combo = CType(GetType(FileDialog).GetField("fileNameComboBox", Campos).GetValue(dono), ComboBox)
                combo.Text = texto
                f.DialogResult = DialogResult.None ' o Mono guarda o resultado da vez anterior
                ' o botão Abrir/Salvar: confere o nome, pergunta se sobrescreve e fecha com OK
                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Campos).Invoke(dono, New Object() {Nothing, EventArgs.Empty})
                ' nome recusado (arquivo que não existe, "não" a sobrescrever): o aviso já foi registrado
                If f.DialogResult = DialogResult.None Then f.DialogResult = DialogResult.Cancel
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        ElseIf TypeOf dono Is FolderBrowserDialog Then
            Dim pasta = CType(dono, FolderBrowserDialog)
            Registrar(f.Text & ": " & pasta.Description)
            If TiraTexto(texto) Then
                pasta.SelectedPath = texto
                f.DialogResult = DialogResult.OK
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        Else ' InputBox
            Dim rotulo = f.Controls.OfType(Of Label)().FirstOrDefault()
            Registrar(f.Text & ": " & If(rotulo Is Nothing, "", rotulo.Text))
            If TiraTexto(texto) Then
                CaixaDeTexto(f).Text = texto
                f.DialogResult = DialogResult.OK
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub

    Private Sub Registrar(texto As String)
        SyncLock trava
            Mensagens.Add(texto)
        End SyncLock
    End Sub

    ''' <summary>A resposta a um MsgBox: a da fila, se houver MsgBoxResult no começo; senão OK/Sim.
    ''' Sim/Não e OK/Cancelar se equivalem quando a caixa não tem o botão pedido (a pergunta do Mono
    ''' para sobrescrever um arquivo é OK/Cancelar).</summary>
    Private Function RespostaMensagem(botoes As MessageBoxButtons) As Integer
        SyncLock trava
            If fila.Count > 0 AndAlso (TypeOf fila.Peek() Is MsgBoxResult OrElse TypeOf fila.Peek() Is DialogResult) Then
                Dim r = CType(CInt(fila.Dequeue()), DialogResult)
                Select Case botoes
                    Case MessageBoxButtons.OK : r = DialogResult.OK
                    Case MessageBoxButtons.OKCancel : If r = DialogResult.Yes Then r = DialogResult.OK Else If r = DialogResult.No Then r = DialogResult.Cancel
                    Case MessageBoxButtons.YesNo : If r = DialogResult.OK Then r = DialogResult.Yes Else If r = DialogResult.Cancel Then r = DialogResult.No
                    Case MessageBoxButtons.YesNoCancel : If r = DialogResult.OK Then r = DialogResult.Yes
                End Select
                Return r
            End If
        End SyncLock
        Select Case botoes
            Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel : Return DialogResult.Yes
            Case MessageBoxButtons.RetryCancel : Return DialogResult.Retry
            Case MessageBoxButtons.AbortRetryIgnore : Return DialogResult.Ignore
            Case Else : Return DialogResult.OK
        End Select
    End Function

    ''' <summary>Tira da fila a resposta a um InputBox/arquivo/pasta: True com o texto, ou False para cancelar.</summary>
    Private Function TiraTexto(ByRef texto As String) As Boolean
        SyncLock trava
            If fila.Count = 0 OrElse Not (fila.Peek() Is Nothing OrElse TypeOf fila.Peek() Is String) Then Return False
            texto = CStr(fila.Dequeue())
            Return texto IsNot Nothing
        End SyncLock
    End Function

End Module
