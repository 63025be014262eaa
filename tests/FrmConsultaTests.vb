Public Class FrmConsultaTests

    ' Sob Mono, My.Settings lê o .config do assembly de entrada, que num test host não é o programa:
    ' conexaoBD vem então da cópia de src/App.config que os testes recebem.
    Shared Sub New()
        ConsultaNet.My.Settings("conexaoBD") = ConfigurationManager.GetSection("applicationSettings/ConsultaNet.My.MySettings").Settings.Get("conexaoBD").Value.ValueXml.InnerText
    End Sub

    Private Function Mostra() As ConsultaNet.frmConsulta
        Dim form As New ConsultaNet.frmConsulta
        form.Show()
        Return form
    End Function

    Private Function Nomes(ByVal form As ConsultaNet.frmConsulta) As String
        Dim clientes As DataTable = form.gdvConsulta.DataSource
        Return String.Join("|", From linha As DataRow In clientes.Rows Select linha("Nome"))
    End Function

    <Fact>
    Public Sub IniciarListaCamposETodosOsClientes()
        Using form = Mostra()
            Assert.Equal({"Codigo", "Nome", "Cidade", "Idade"}, form.cboCampo.Items.Cast(Of String)())
            Assert.Equal("Ana Souza|Bruno Lima|Carla D'Ávila|Daniel Rocha|Elisa Santos", Nomes(form))
        End Using
    End Sub

    <Theory>
    <InlineData("Idade", "=|>|>=|<|<=|<>")>
    <InlineData("Nome", "=|Começa com|Termina em|Contém")>
    Public Sub EscolherCampoOfereceOsParametrosDoSeuTipo(ByVal campo As String, ByVal parametros As String)
        Using form = Mostra()
            form.cboCampo.SelectedItem = campo
            Assert.Equal(parametros, String.Join("|", form.cboParametro.Items.Cast(Of String)()))
        End Using
    End Sub

    <Theory>
    <InlineData("Nome", "Contém", "a D'Á", "Carla D'Ávila")>
    <InlineData("Nome", "Começa com", "D", "Daniel Rocha")>
    <InlineData("Nome", "Termina em", "s", "Elisa Santos")>
    <InlineData("Nome", "=", "Carla D'Ávila", "Carla D'Ávila")>
    <InlineData("Idade", ">=", "45", "Bruno Lima|Daniel Rocha")>
    <InlineData("", "", "", "Ana Souza|Bruno Lima|Carla D'Ávila|Daniel Rocha|Elisa Santos")>
    Public Sub PesquisarMostraSoOsClientesQueAtendem(ByVal campo As String, ByVal parametro As String, ByVal valor As String, ByVal esperados As String)
        Using form = Mostra()
            form.cboCampo.SelectedItem = campo
            form.cboParametro.SelectedItem = parametro
            form.txtValor.Text = valor
            form.btnOK.PerformClick()
            Assert.Equal(esperados, Nomes(form))
        End Using
    End Sub

    <Fact>
    Public Sub PesquisaSemResultadoMantemOsCamposEscolhiveis()
        Using form = Mostra()
            form.cboCampo.SelectedItem = "Nome"
            form.cboParametro.SelectedItem = "="
            form.txtValor.Text = "Ninguém"
            form.btnOK.PerformClick()
            Assert.Equal("", Nomes(form))
            form.cboCampo.SelectedItem = "Codigo"
            Assert.Equal(6, form.cboParametro.Items.Count)
        End Using
    End Sub

    <Theory>
    <InlineData("No", False)>
    <InlineData("Yes", True)>
    Public Sub FecharPerguntaAntes(ByVal resposta As String, ByVal fechado As Boolean)
        Dim form = Mostra()
        Dim responde As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler responde.Tick, Sub()
                                      Dim caixa = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Fechar Form")
                                      If caixa Is Nothing Then Return
                                      responde.Stop()
                                      caixa.Controls.OfType(Of Button).First(Function(b) b.Text = resposta).PerformClick()
                                  End Sub
        form.Close()
        Assert.Equal(fechado, form.IsDisposed)
        form.Dispose()
    End Sub

End Class
